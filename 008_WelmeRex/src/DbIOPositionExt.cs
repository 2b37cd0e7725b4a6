/*
 * Reads and writes one position record for an instrument function through OleDb commands set up in
 * InitializeComponent. GetPositionData runs either the current-position query by PositionID or the
 * history query by event code, copies the row's columns onto a PelbeRia and attaches its document
 * list. UpdatePosition reads the stored plant code to decide whether plant access relations must
 * be rebuilt, fills the update command's parameters, lets updatePositionExtFields fill the
 * extended ones, and executes it. It then removes and re-inherits accessibility for the position
 * and its installed devices. Every query runs on the caller's connection and transaction, and the
 * command objects are instance state rebound on each call, so calls on one instance must not
 * overlap.
 */
namespace WelmeRex
{
    using System;
    using System.Data;
    using System.ComponentModel;
    using System.Data.OleDb;
    using ValtaRa;
    using PrivoTia;

    public partial class DbIOPositionExt : System.ComponentModel.Component
    {
        /// <summary>
        /// Helper components for related lookups and writes. Each instance creates its own set in
        /// the parameterless constructor, and every call made here hands them the caller's
        /// connection and transaction.
        /// </summary>
        private WelmeRex.DbIOGeneral DbIOGeneral;
        private WelmeRex.DbIOGeneralExt DbIOGeneralExt;
        private WelmeRex.DbIOPlant DbIOPlant;
        private WelmeRex.DbIODevice DbIODevice;
        private WelmeRex.DbIOPosition DbIOPosition;
        private WelmeRex.DbIOPerson DbIOPerson;
        private WelmeRex.DbIOInstrument DbIOInstrument;
        private WelmeRex.DbIOInstrumentExt DbIOInstrumentExt;

        /// <summary>
        /// Runs the parameterless constructor first, so the commands and helpers exist before the
        /// component is added to the container. A null container throws only after that setup has
        /// run.
        /// </summary>
        public DbIOPositionExt(System.ComponentModel.IContainer Container)
            : this()
        {
            //Erforderlich für die Unterstützung des Windows.ComponentModel-Komponenten-Designers.
            //Fügen Sie die Komponente zur Container-Auflistung hinzu.
            Container.Add(this);
        }

        /// <summary>
        /// InitializeComponent has to run before any query, because it creates the commands, their
        /// named parameters and the connection object that the methods below rebind.
        /// </summary>
        public DbIOPositionExt()
            : base()
        {
            //Erforderlich für die Unterstützung des Windows.ComponentModel-Komponenten-Designers.
            //Diese Methode muss aufgerufen werden.
            InitializeComponent();

            // The helpers are created after InitializeComponent and are never replaced, so each
            // component instance keeps one helper of each kind for its lifetime.
            DbIOGeneral = new DbIOGeneral();
            DbIOGeneralExt = new DbIOGeneralExt();
            DbIOPlant = new DbIOPlant();
            DbIODevice = new DbIODevice();
            DbIOPosition = new DbIOPosition();
            DbIOPerson = new DbIOPerson();
            DbIOInstrument = new DbIOInstrument();
            DbIOInstrumentExt = new DbIOInstrumentExt();
        }

        /// <summary>
        /// Info messages raised by the connection created in InitializeComponent are received and
        /// discarded; the handler does not affect any result.
        /// </summary>
        private void OleDbConnection1_InfoMessage(object sender, System.Data.OleDb.OleDbInfoMessageEventArgs e)
        {
        }

        /// <summary>
        /// Current-position read without plant path: history off, event code 0, includePlantPath
        /// false, so PositionPlant and PositionPlantDescription keep the values they had on entry.
        /// </summary>
        public InstrumentFunction GetPositionData(InstrumentFunction instruFunc, char plantSeparator, IDbConnection connection, IDbTransaction transaction)
        {
            return GetPositionData(false, 0, instruFunc, plantSeparator, connection, transaction, false);
        }

        /// <summary>
        /// The same current-position read, with the caller choosing whether the plant path and
        /// description are built from the stored plant code.
        /// </summary>
        public InstrumentFunction GetPositionData(InstrumentFunction instruFunc, char plantSeparator, IDbConnection connection, IDbTransaction transaction, bool includePlantPath)
        {
            return GetPositionData(false, 0, instruFunc, plantSeparator, connection, transaction, includePlantPath);
        }

        /// <summary>
        /// Fills the position fields of instruFunc from one row and returns that same object, cast
        /// to PelbeRia. With bHistory the row is chosen by eventCode; otherwise it is found by
        /// instruFunc.PositionID and eventCode is ignored. Exceptions from running the query or
        /// reading columns reach the caller, and once the reader is open it is closed on every
        /// path.
        /// </summary>
        public InstrumentFunction GetPositionData(bool bHistory, int eventCode, InstrumentFunction instruFunc, char plantSeparator,
                                                  IDbConnection connection, IDbTransaction transaction, bool includePlantPath = false)
        {
            // A null or empty PositionID returns the input unchanged, with no database access and
            // no PelbeRia cast, so any subtype is accepted in that case.
            if (instruFunc.PositionID == null || (instruFunc.PositionID != null && instruFunc.PositionID.Length == 0))
            {
                return instruFunc;
            }

            // The cast is outside the try block, so callers must pass a PelbeRia. Any
            // other subtype raises InvalidCastException to the caller instead of returning the
            // input.
            PelbeRia instruFuncExt = (PelbeRia)instruFunc;

            // Set before the query so that, when no row matches, the returned object still reports
            // the position as active. A found row overwrites this flag from ISACTIVE.
            instruFuncExt.PositionActive = true;

            IDataReader PosDataReader;

            // The connection and transaction casts run before the try block, so a non-OleDb
            // connection or transaction raises InvalidCastException straight to the caller.
            if (bHistory)
            {
                cmdGetPositionDataByEventCode.Connection = (OleDbConnection)connection;
                cmdGetPositionDataByEventCode.Transaction = (OleDbTransaction)transaction;
                // In history mode the query uses only eventCode, yet the PositionID check above
                // still applies, so a history read needs a non-empty PositionID.
                cmdGetPositionDataByEventCode.Parameters["EVENTCODE"].Value = eventCode;
                PosDataReader = cmdGetPositionDataByEventCode.ExecuteReader();
            }
            else
            {
                cmdGetPositionDataByPosID.Connection = (OleDbConnection)connection;
                cmdGetPositionDataByPosID.Transaction = (OleDbTransaction)transaction;
                cmdGetPositionDataByPosID.Parameters["POSID"].Value = instruFunc.PositionID;
                PosDataReader = cmdGetPositionDataByPosID.ExecuteReader();
            }

            try
            {
                // With zero rows the reader is closed here, and the object returns with only
                // PositionActive changed. The finally block then sees IsClosed and skips a second
                // close. When several rows match, only the first is read.
                if (PosDataReader.Read() == false)
                {
                    PosDataReader.Close();
                }
                else
                {
                    instruFuncExt.PositionID = instruFunc.PositionID;

                    // Active requires a non-null ISACTIVE of exactly 1; null, 0 or 2 all give
                    // false.
                    if (!AldeNex.ReadDb.IsNull(PosDataReader, "ISACTIVE") && AldeNex.ReadDb.GetInt32(PosDataReader, "ISACTIVE") == 1)
                    {
                        instruFuncExt.PositionActive = true;
                    }
                    else
                    {
                        instruFuncExt.PositionActive = false;
                    }

                    // NAME and LOCATION are overwritten unconditionally, unlike the model fields
                    // below, which keep their earlier values when their columns are null.
                    instruFuncExt.PositionName = AldeNex.ReadDb.GetString(PosDataReader, "NAME");
                    instruFuncExt.PositionLocation = AldeNex.ReadDb.GetString(PosDataReader, "LOCATION");

                    // History mode reads only the model columns and copies each one when it is
                    // non-null; a null column leaves that property untouched.
                    if (bHistory == true)
                    {
                        if (!AldeNex.ReadDb.IsNull(PosDataReader, "PRIMMODEL"))
                        {
                            instruFuncExt.PositionPrimModel = AldeNex.ReadDb.GetString(PosDataReader, "PRIMMODEL");
                        }
                        if (!AldeNex.ReadDb.IsNull(PosDataReader, "SECNDMODEL"))
                        {
                            instruFuncExt.PositionSecndModel = AldeNex.ReadDb.GetString(PosDataReader, "SECNDMODEL");
                        }
                        if (!AldeNex.ReadDb.IsNull(PosDataReader, "TERTMODEL"))
                        {
                            instruFuncExt.PositionTertModel = AldeNex.ReadDb.GetString(PosDataReader, "TERTMODEL");
                        }
                    }
                    else
                    {
                        // In current mode a model is copied only together with its manufacturer.
                        // If either column is null, both properties keep their entry values; a row
                        // with PRIMMODEL set and PRIMMANUF null changes neither.
                        if (!AldeNex.ReadDb.IsNull(PosDataReader, "PRIMMODEL") &&
                            !AldeNex.ReadDb.IsNull(PosDataReader, "PRIMMANUF"))
                        {
                            instruFuncExt.PositionPrimModel = AldeNex.ReadDb.GetString(PosDataReader, "PRIMMODEL");
                            instruFuncExt.PositionPrimManufacturer = AldeNex.ReadDb.GetString(PosDataReader, "PRIMMANUF");
                        }
                        if (!AldeNex.ReadDb.IsNull(PosDataReader, "SECNDMODEL") &&
                            !AldeNex.ReadDb.IsNull(PosDataReader, "SECNDMANUF"))
                        {
                            instruFuncExt.PositionSecndModel = AldeNex.ReadDb.GetString(PosDataReader, "SECNDMODEL");
                            instruFuncExt.PositionSecndManufacturer = AldeNex.ReadDb.GetString(PosDataReader, "SECNDMANUF");
                        }
                        if (!AldeNex.ReadDb.IsNull(PosDataReader, "TERTMODEL") &&
                            !AldeNex.ReadDb.IsNull(PosDataReader, "TERTMANUF"))
                        {
                            instruFuncExt.PositionTertModel = AldeNex.ReadDb.GetString(PosDataReader, "TERTMODEL");
                            instruFuncExt.PositionTertManufacturer = AldeNex.ReadDb.GetString(PosDataReader, "TERTMANUF");
                        }
                    }

                    instruFuncExt.PositionPMedium = AldeNex.ReadDb.GetString(PosDataReader, "PMEDIUM");
                    instruFuncExt.PositionPConnection = AldeNex.ReadDb.GetString(PosDataReader, "PCONNECT");

                    instruFuncExt.PositionWorkorder = AldeNex.ReadDb.GetString(PosDataReader, "WORKORDER");

                    // History mode takes the plant path and description as stored text columns.
                    // Current mode derives them from PLANTCODE instead.
                    if (bHistory == true)
                    {
                        if (!AldeNex.ReadDb.IsNull(PosDataReader, "PLANTSTRUCTURE"))
                        {
                            instruFuncExt.PositionPlant = AldeNex.ReadDb.GetString(PosDataReader, "PLANTSTRUCTURE");
                        }
                        if (!AldeNex.ReadDb.IsNull(PosDataReader, "PLANTSTRUCTUREDESCRIPTION"))
                        {
                            instruFuncExt.PositionPlantDescription = AldeNex.ReadDb.GetString(PosDataReader, "PLANTSTRUCTUREDESCRIPTION");
                        }
                    }
                    else
                    {
                        // A null or zero PLANTCODE means no plant. Even with a plant, the path and
                        // description are built only when includePlantPath is true, through two
                        // DbIOPlant calls made while this reader is still open. Otherwise
                        // PositionPlant and PositionPlantDescription keep their entry values.
                        if (!AldeNex.ReadDb.IsNull(PosDataReader, "PLANTCODE") && AldeNex.ReadDb.GetInt32(PosDataReader, "PLANTCODE") != 0)
                        {
                            if (includePlantPath)
                            {
                                instruFuncExt.PositionPlant = DbIOPlant.GetFriendlyPathForPlant(AldeNex.ReadDb.GetInt32(PosDataReader, "PLANTCODE"), plantSeparator.ToString(), connection, transaction);
                                instruFuncExt.PositionPlantDescription = DbIOPlant.GetFriendlyDescriptionForPlant(AldeNex.ReadDb.GetInt32(PosDataReader, "PLANTCODE"), plantSeparator.ToString(), connection, transaction);
                            }
                        }
                    }

                    instruFuncExt.PositionNote = AldeNex.ReadDb.GetString(PosDataReader, "NOTE");

                    instruFuncExt.PositionUFText1 = AldeNex.ReadDb.GetString(PosDataReader, "UFTEXT1");
                    instruFuncExt.PositionUFText2 = AldeNex.ReadDb.GetString(PosDataReader, "UFTEXT2");
                    instruFuncExt.PositionUFText3 = AldeNex.ReadDb.GetString(PosDataReader, "UFTEXT3");
                    instruFuncExt.PositionUFText4 = AldeNex.ReadDb.GetString(PosDataReader, "UFTEXT4");
                    instruFuncExt.PositionUFText5 = AldeNex.ReadDb.GetString(PosDataReader, "UFTEXT5");
                    // The five UFBOOLEAN columns are read through GetBool; UpdatePosition writes
                    // them back as 1 or 0.
                    instruFuncExt.PositionUFCheck1 = AldeNex.ReadDb.GetBool(PosDataReader, "UFBOOLEAN1");
                    instruFuncExt.PositionUFCheck2 = AldeNex.ReadDb.GetBool(PosDataReader, "UFBOOLEAN2");
                    instruFuncExt.PositionUFCheck3 = AldeNex.ReadDb.GetBool(PosDataReader, "UFBOOLEAN3");
                    instruFuncExt.PositionUFCheck4 = AldeNex.ReadDb.GetBool(PosDataReader, "UFBOOLEAN4");
                    instruFuncExt.PositionUFCheck5 = AldeNex.ReadDb.GetBool(PosDataReader, "UFBOOLEAN5");

                    instruFuncExt.PositionOwner = AldeNex.ReadDb.GetString(PosDataReader, "PERSONNAME");
                    instruFuncExt.PositionOwnerGroup = AldeNex.ReadDb.GetString(PosDataReader, "GROUPNAME");

                    // Document links are chosen by parent type. History mode uses eventCode as the
                    // parent key with POSITIONHISTORY; current mode uses the row's POSCODE with
                    // POSITION. The lookup runs while the position reader is still open.
                    if (bHistory == true)
                    {
                        instruFuncExt.PositionDocumentLinks = DbIOGeneralExt.GetDocumentList(eventCode, (int)ValtaRa.Constants.ParentTypes.POSITIONHISTORY, connection, transaction);
                    }
                    else
                    {
                        instruFuncExt.PositionDocumentLinks = DbIOGeneralExt.GetDocumentList(AldeNex.ReadDb.GetInt32(PosDataReader, "POSCODE"), (int)ValtaRa.Constants.ParentTypes.POSITION, connection, transaction);
                    }
                }

                // The returned reference is the instance that was passed in, now updated, so the
                // caller's own variable sees the same changes.
                return instruFuncExt;
            }
            catch (Exception)
            {
                // Rethrows the original exception unchanged; the finally block still closes the
                // reader as the exception leaves.
                throw;
            }
            finally
            {
                // Closes the reader after both success and failure. The IsClosed check skips the
                // close when the zero-row branch has already done it.
                if (PosDataReader != null && PosDataReader.IsClosed == false)
                {
                    PosDataReader.Close();
                }
            }
        }

        /// <summary>
        /// Writes instruFun's position fields to the row for posCode and returns true. Any
        /// exception in the body, including invalid casts or a failing lookup, is caught and turned
        /// into false. Nothing is rolled back here, so the caller's transaction decides what
        /// happens to partial work.
        /// </summary>
        public bool UpdatePosition(int posCode, InstrumentFunction instruFun, char plantSeparator, IDbConnection connection, IDbTransaction transaction)
        {
            try
            {
                // plantCode holds the stored plant before the update and plantCodeNew the one
                // resolved from the new path; both stay 0 for no plant.
                bool bUpdatePlantRelations = false;
                int plantCode = 0;
                int plantCodeNew = 0;

                cmdGetPositionPlantCode.Connection = (OleDbConnection)connection;
                cmdGetPositionPlantCode.Transaction = (OleDbTransaction)transaction;
                // The stored plant is looked up by PositionID, not by posCode. With no row, or a
                // null reader, plantCode stays 0 and the position counts as having no plant.
                cmdGetPositionPlantCode.Parameters["POSID"].Value = instruFun.PositionID;
                IDataReader PosDataReader = cmdGetPositionPlantCode.ExecuteReader();

                if (PosDataReader != null && PosDataReader.Read() == true)
                {
                    plantCode = AldeNex.ReadDb.GetInt32(PosDataReader, "PLANTCODE");
                }
                if (PosDataReader != null)
                {
                    PosDataReader.Close();
                }

                string plantPath = "";

                // Both paths are given one trailing separator before they are compared, but only
                // when a stored plant exists. With '/' as separator, a stored 'Area/Unit' becomes
                // 'Area/Unit/', an incoming 'Area/Unit' becomes the same, and the two compare
                // equal. The suffix is written back into the caller's instruFun.PositionPlant.
                if (plantCode != 0)
                {
                    plantPath = DbIOPlant.GetFriendlyPathForPlant(plantCode, plantSeparator.ToString(), connection, transaction);
                    if (!string.IsNullOrEmpty(plantPath) && !plantPath.Trim().EndsWith(plantSeparator.ToString()))
                    {
                        plantPath = plantPath.Trim() + plantSeparator;
                    }
                    if (!string.IsNullOrEmpty(instruFun.PositionPlant) && !instruFun.PositionPlant.Trim().EndsWith(plantSeparator.ToString()))
                    {
                        instruFun.PositionPlant = instruFun.PositionPlant.Trim() + plantSeparator;
                    }
                }

                // Relations are rebuilt when a stored path exists and the incoming one is null or
                // differs after trimming. Otherwise they are rebuilt when the incoming path is
                // non-blank and its trimmed form differs from plantPath. Example: plantCode 0
                // gives plantPath '', so an incoming 'Area/' differs and sets the flag, while a
                // null or blank incoming path leaves it false.
                if (!string.IsNullOrEmpty(plantPath) && (instruFun.PositionPlant == null || !plantPath.Trim().Equals(instruFun.PositionPlant.Trim())))
                {
                    bUpdatePlantRelations = true;
                }
                else if (instruFun.PositionPlant != null && instruFun.PositionPlant.Trim().Length > 0 && instruFun.PositionPlant.Trim().Equals(plantPath) == false)
                {
                    bUpdatePlantRelations = true;
                }

                cmdUpdatePosition.Connection = (OleDbConnection)connection;
                cmdUpdatePosition.Transaction = (OleDbTransaction)transaction;

                // POSCODE comes straight from the caller and is not checked against PositionID.
                // The plain text and flag parameters below are all reassigned on every call, so
                // none of them carries a value over from an earlier update.
                cmdUpdatePosition.Parameters["POSCODE"].Value = posCode;
                cmdUpdatePosition.Parameters["POSID"].Value = instruFun.PositionID;

                // Null or empty strings are stored as database NULL, never as empty text.
                // LOCATION, WORKORDER and the five UFTEXT fields follow the same rule.
                if (instruFun.PositionName != null && instruFun.PositionName.Length > 0)
                {
                    cmdUpdatePosition.Parameters["NAME"].Value = instruFun.PositionName;
                }
                else
                {
                    cmdUpdatePosition.Parameters["NAME"].Value = System.DBNull.Value;
                }

                if (instruFun.PositionLocation != null && instruFun.PositionLocation.Length > 0)
                {
                    cmdUpdatePosition.Parameters["LOCATION"].Value = instruFun.PositionLocation;
                }
                else
                {
                    cmdUpdatePosition.Parameters["LOCATION"].Value = System.DBNull.Value;
                }

                if (instruFun.PositionWorkorder != null && instruFun.PositionWorkorder.Length > 0)
                {
                    cmdUpdatePosition.Parameters["WORKORDER"].Value = instruFun.PositionWorkorder;
                }
                else
                {
                    cmdUpdatePosition.Parameters["WORKORDER"].Value = System.DBNull.Value;
                }

                // PLANTCODE is resolved from the path, which may carry the added separator. An
                // empty path or an unresolved one (code 0) stores NULL, and plantCodeNew then
                // stays 0, so no plant access is inherited below.
                if (string.IsNullOrEmpty(instruFun.PositionPlant))
                {
                    cmdUpdatePosition.Parameters["PLANTCODE"].Value = System.DBNull.Value;
                }
                else
                {
                    plantCodeNew = DbIOPlant.GetPlantCodeForFriendlyPath(instruFun.PositionPlant, plantSeparator, connection, transaction);
                    if (plantCodeNew == 0)
                    {
                        //assume user has removed the selected instrument function's position.
                        cmdUpdatePosition.Parameters["PLANTCODE"].Value = System.DBNull.Value;
                    }
                    else
                    {
                        cmdUpdatePosition.Parameters["PLANTCODE"].Value = plantCodeNew;
                    }
                }

                if (instruFun.PositionUFText1 != null && instruFun.PositionUFText1.Length > 0)
                {
                    cmdUpdatePosition.Parameters["UFTEXT1"].Value = instruFun.PositionUFText1;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFTEXT1"].Value = System.DBNull.Value;
                }
                if (instruFun.PositionUFText2 != null && instruFun.PositionUFText2.Length > 0)
                {
                    cmdUpdatePosition.Parameters["UFTEXT2"].Value = instruFun.PositionUFText2;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFTEXT2"].Value = System.DBNull.Value;
                }
                if (instruFun.PositionUFText3 != null && instruFun.PositionUFText3.Length > 0)
                {
                    cmdUpdatePosition.Parameters["UFTEXT3"].Value = instruFun.PositionUFText3;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFTEXT3"].Value = System.DBNull.Value;
                }
                if (instruFun.PositionUFText4 != null && instruFun.PositionUFText4.Length > 0)
                {
                    cmdUpdatePosition.Parameters["UFTEXT4"].Value = instruFun.PositionUFText4;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFTEXT4"].Value = System.DBNull.Value;
                }
                if (instruFun.PositionUFText5 != null && instruFun.PositionUFText5.Length > 0)
                {
                    cmdUpdatePosition.Parameters["UFTEXT5"].Value = instruFun.PositionUFText5;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFTEXT5"].Value = System.DBNull.Value;
                }
                // Each flag is written as 1 or 0, never as NULL.
                if (instruFun.PositionUFCheck1)
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN1"].Value = 1;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN1"].Value = 0;
                }
                if (instruFun.PositionUFCheck2)
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN2"].Value = 1;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN2"].Value = 0;
                }
                if (instruFun.PositionUFCheck3)
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN3"].Value = 1;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN3"].Value = 0;
                }
                if (instruFun.PositionUFCheck4)
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN4"].Value = 1;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN4"].Value = 0;
                }
                if (instruFun.PositionUFCheck5)
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN5"].Value = 1;
                }
                else
                {
                    cmdUpdatePosition.Parameters["UFBOOLEAN5"].Value = 0;
                }

                // A PelbeRia supplies the extended parameters itself. For any other type, a fresh
                // PelbeRia is loaded by PositionID (current mode, no plant path) and its values
                // are written back, so those columns keep what is stored rather than whatever the
                // command held before. If no stored row is found, the fresh object's unfilled
                // values are written, with PositionActive true.
                if (instruFun is PelbeRia)
                {
                    updatePositionExtFields(instruFun, connection, transaction);
                }
                else
                {
                    InstrumentFunction instruFunExt = new PelbeRia();
                    instruFunExt.PositionID = instruFun.PositionID;
                    instruFunExt = this.GetPositionData(instruFunExt, plantSeparator, connection, transaction);
                    updatePositionExtFields(instruFunExt, connection, transaction);
                    instruFunExt = null;
                }

                // Runs only after every parameter is set. The accessibility changes below come
                // after the update and share its transaction.
                cmdUpdatePosition.ExecuteNonQuery();

                // Rebuilding removes the position's accessibility first and inherits from the new
                // plant only when plantCodeNew is non-zero, so moving a position to no plant
                // leaves it with none. Each installed device gets the same remove-then-inherit
                // treatment, inheriting from the position.
                if (bUpdatePlantRelations)
                {
                    DbIOPosition.RemovePositionAccessibility(posCode, connection, transaction);
                    if (plantCodeNew != 0)
                    {
                        DbIOPosition.InheritPositionPlantAccessibility(plantCodeNew, posCode, connection, transaction);
                    }

                    //Update Device's PlantRelation
                    foreach (int devCode in DbIOInstrumentExt.GetInstalledDevPosCode(true, posCode, connection, transaction))
                    {
                        // GetInstalledDevPosCode is called with true and posCode. Each returned
                        // device code is rebuilt in turn, and an empty result skips the loop.
                        DbIOInstrument.RemoveDeviceAccessibility(devCode, connection, transaction);
                        if (plantCodeNew != 0)
                        {
                            DbIOInstrument.InheritDevicePositionAccessibility(posCode, devCode, connection, transaction);
                        }
                    }
                }

                return true;
            }
            catch (Exception)
            {
                // The exception is discarded, so false is the only sign of failure. Work already
                // done on the transaction before the failure is not undone here.
                return false;
            }
        }

        /// <summary>
        /// Only a PelbeRia fills these parameters. For any other type, ISACTIVE, the
        /// model codes, PMEDCODE, PCONCODE, the owners and NOTE keep whatever value the shared
        /// command last held.
        /// </summary>
        private void updatePositionExtFields(InstrumentFunction instruFunExt, IDbConnection connection, IDbTransaction transaction)
        {
            if (instruFunExt is PelbeRia)
            {
                PelbeRia instruFuncExt = (PelbeRia)instruFunExt;
                // PositionActive is written as 1 or 0, which matches the read side, where only 1
                // counts as active.
                if (instruFuncExt.PositionActive)
                {
                    cmdUpdatePosition.Parameters["ISACTIVE"].Value = 1;
                }
                else
                {
                    cmdUpdatePosition.Parameters["ISACTIVE"].Value = 0;
                }
                // A model code is looked up only when both model and manufacturer are non-empty. A
                // missing part, or a lookup that returns 0, stores NULL.
                int modelCode = 0;
                if (!string.IsNullOrEmpty(instruFuncExt.PositionPrimModel) && !string.IsNullOrEmpty(instruFuncExt.PositionPrimManufacturer))
                {
                    modelCode = DbIODevice.GetDeviceModelCode(instruFuncExt.PositionPrimModel,
                                                              instruFuncExt.PositionPrimManufacturer,
                                                              connection, transaction);
                }
                if (modelCode != 0)
                {
                    cmdUpdatePosition.Parameters["PRIMMODELCODE"].Value = modelCode;
                }
                else
                {
                    cmdUpdatePosition.Parameters["PRIMMODELCODE"].Value = System.DBNull.Value;
                }
                // Reset so that a code found for the primary model cannot end up in the secondary
                // or tertiary slot.
                modelCode = 0;
                if (!string.IsNullOrEmpty(instruFuncExt.PositionSecndModel) && !string.IsNullOrEmpty(instruFuncExt.PositionSecndManufacturer))
                {
                    modelCode = DbIODevice.GetDeviceModelCode(instruFuncExt.PositionSecndModel,
                                                              instruFuncExt.PositionSecndManufacturer,
                                                              connection, transaction);
                }
                if (modelCode != 0)
                {
                    cmdUpdatePosition.Parameters["SECNDMODELCODE"].Value = modelCode;
                }
                else
                {
                    cmdUpdatePosition.Parameters["SECNDMODELCODE"].Value = System.DBNull.Value;
                }
                modelCode = 0;
                if (!string.IsNullOrEmpty(instruFuncExt.PositionTertModel) && !string.IsNullOrEmpty(instruFuncExt.PositionTertManufacturer))
                {
                    modelCode = DbIODevice.GetDeviceModelCode(instruFuncExt.PositionTertModel,
                                                              instruFuncExt.PositionTertManufacturer,
                                                              connection, transaction);
                }
                if (modelCode != 0)
                {
                    cmdUpdatePosition.Parameters["TERTMODELCODE"].Value = modelCode;
                }
                else
                {
                    cmdUpdatePosition.Parameters["TERTMODELCODE"].Value = System.DBNull.Value;
                }

                // The medium and connection texts are resolved through GetPickUpRelation with the
                // table and column names shown. The result is stored as returned, without the
                // zero-to-NULL mapping used for models and owners.
                cmdUpdatePosition.Parameters["PMEDCODE"].Value = DbIOGeneral.GetPickUpRelation(instruFuncExt.PositionPMedium, "PMEDIUM", "VALUE", "CODE", connection, transaction);
                cmdUpdatePosition.Parameters["PCONCODE"].Value = DbIOGeneral.GetPickUpRelation(instruFuncExt.PositionPConnection, "PCONNECT", "VALUE", "CODE", connection, transaction);

                // The owner name is resolved to a code. An empty name, or one whose lookup returns
                // 0, stores NULL; the owner group below follows the same rule.
                if (instruFuncExt.PositionOwner != null && instruFuncExt.PositionOwner.Length > 0)
                {
                    int personCode = DbIOPerson.GetPersonCodeByName(instruFuncExt.PositionOwner, connection, transaction);

                    if (personCode == 0)
                    {
                        cmdUpdatePosition.Parameters["OWNERPERSONCODE"].Value = System.DBNull.Value;
                    }
                    else
                    {
                        cmdUpdatePosition.Parameters["OWNERPERSONCODE"].Value = personCode;
                    }
                }
                else
                {
                    cmdUpdatePosition.Parameters["OWNERPERSONCODE"].Value = System.DBNull.Value;
                }

                if (instruFuncExt.PositionOwnerGroup != null && instruFuncExt.PositionOwnerGroup.Length > 0)
                {
                    int grCode = DbIOPerson.GetPersonGroupCode(instruFuncExt.PositionOwnerGroup, connection, transaction);

                    if (grCode == 0)
                    {
                        cmdUpdatePosition.Parameters["OWNERGROUPCODE"].Value = System.DBNull.Value;
                    }
                    else
                    {
                        cmdUpdatePosition.Parameters["OWNERGROUPCODE"].Value = grCode;
                    }
                }
                else
                {
                    cmdUpdatePosition.Parameters["OWNERGROUPCODE"].Value = System.DBNull.Value;
                }

                // NOTE follows the empty-to-NULL rule. Its parameter is declared in
                // InitializeComponent with a very large size, so long notes are accepted.
                if (instruFuncExt.PositionNote != null && instruFuncExt.PositionNote.Length > 0)
                {
                    cmdUpdatePosition.Parameters["NOTE"].Value = instruFuncExt.PositionNote;
                }
                else
                {
                    cmdUpdatePosition.Parameters["NOTE"].Value = System.DBNull.Value;
                }
            }
        }
    }
}
