/*
 * Provides OLE DB data-access helpers for document links, approval signatures, checkout status,
 * audit-trail rows and XML-serialized settings. The component setup builds one reusable command
 * per statement. Every method that runs SQL binds its command to the connection and transaction
 * the caller passes in, so the caller owns opening, committing and rolling back. Commands bind
 * parameters by position. Values set by one call stay on the shared command objects until a later
 * call overwrites them. Several methods catch failures and report them through a return value or
 * an out error message instead of rethrowing.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using AldeNex;
using ValtaRa;
using Constants = ValtaRa.Constants;
using ValleRo.AuditTrail;
using ValleRo.RenleRo;
using Microsoft.VisualBasic;
using System.Text;
using System.Globalization;
using System.Xml;
using System.Linq;

namespace WelmeRex
{
	/// <summary>
	/// Derives from Component so it can be hosted in a container that disposes it.
	/// </summary>
	public class DbIOGeneralExt : Component
	{
		/// <summary>
		/// Registering with the container lets the container's disposal reach this component.
		/// </summary>
		public DbIOGeneralExt(IContainer Container)
		{
			Container.Add(this);
			this.InitializeComponent();
		}

		public DbIOGeneralExt()
		{
			this.InitializeComponent();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Builds the default connection and every command with its SQL and parameter list. The OLE
		/// DB provider binds ? placeholders by position, so each parameter list must stay in the
		/// same order as its placeholders. The names only serve lookups such as
		/// Parameters["POSCODE"] in the methods below.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DbIOGeneralExt));
			this.OleDbConnection1 = new System.Data.OleDb.OleDbConnection();
			this.cmdGetDocuments = new System.Data.OleDb.OleDbCommand();
			this.cmdInsertApprove = new System.Data.OleDb.OleDbCommand();
			this.cmdGetSignStatusCodeByValue = new System.Data.OleDb.OleDbCommand();
			this.cmdInsertSignStatus = new System.Data.OleDb.OleDbCommand();
			this.cmdGetMaxSignatureVersionByPosCode = new System.Data.OleDb.OleDbCommand();
			this.cmdGetMaxSignatureVersionByDevCode = new System.Data.OleDb.OleDbCommand();
			this.cmdGetPositionStatus = new System.Data.OleDb.OleDbCommand();
			this.cmdGetDeviceStatus = new System.Data.OleDb.OleDbCommand();
			this.cmdInsertATRow = new System.Data.OleDb.OleDbCommand();
			this.cmdGetSettingsXml = new System.Data.OleDb.OleDbCommand();
			this.cmdUpdateWoTriggerRuleSettings = new System.Data.OleDb.OleDbCommand();
			// 
			//OleDbConnection1
			//
			this.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\\CMXSQLEXPRESS12;Us" +
			"er ID=<user>;Initial Catalog=ELVILIX_Database";
			this.OleDbConnection1.InfoMessage += new System.Data.OleDb.OleDbInfoMessageEventHandler(this.OleDbConnection1_InfoMessage);
			// 
			//cmdGetDocuments
			//
			this.cmdGetDocuments.CommandText = "SELECT CODE, PARENTCODE, PARENTTYPECODE, DESCRIPTION, NAME, SENDTOCALIBRATOR, FILESTOR" +
			"EDINDATABASE FROM DOCUMENTS WHERE (PARENTCODE = ?) AND (PARENTTYPECODE = ?)";
			this.cmdGetDocuments.Connection = this.OleDbConnection1;
			this.cmdGetDocuments.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("PARENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "PARENTCODE"),
				new System.Data.OleDb.OleDbParameter("PARENTTYPECODE", System.Data.OleDb.OleDbType.Integer, 4, "PARENTTYPECODE")
			});
			// 
			//cmdInsertApprove
			//
			this.cmdInsertApprove.CommandText = "INSERT INTO SIGNATURE (POSCODE, DEVCODE, SIGNTIME, DBLOGCODE, SIGNVERSION, SIGNSTATU" +
			"SCODE, SIGNEDBYID, SIGNEDBYNAME, SIGNEDBYTITLE, ISAPPROVED, SIGNUTCTIME) VALUES (?,?,?,?" +
			",?,?,?,?,?,?,?)";
			this.cmdInsertApprove.Connection = this.OleDbConnection1;
			this.cmdInsertApprove.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.Integer, 4, "POSCODE"),
				new System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.Integer, 4, "DEVCODE"),
				new System.Data.OleDb.OleDbParameter("SIGNTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "SIGNTIME"),
				new System.Data.OleDb.OleDbParameter("DBLOGCODE", System.Data.OleDb.OleDbType.Integer, 4, "DBLOGCODE"),
				new System.Data.OleDb.OleDbParameter("SIGNVERSION", System.Data.OleDb.OleDbType.Integer, 4, "SIGNVERSION"),
				new System.Data.OleDb.OleDbParameter("SIGNSTATUSCODE", System.Data.OleDb.OleDbType.Integer, 4, "SIGNSTATUSCODE"),
				new System.Data.OleDb.OleDbParameter("SIGNEDBYID", System.Data.OleDb.OleDbType.VarWChar, 20, "SIGNEDBYID"),
				new System.Data.OleDb.OleDbParameter("SIGNEDBYNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "SIGNEDBYNAME"),
				new System.Data.OleDb.OleDbParameter("SIGNEDBYTITLE", System.Data.OleDb.OleDbType.VarWChar, 100, "SIGNEDBYTITLE"),
				new System.Data.OleDb.OleDbParameter("ISAPPROVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISAPPROVED"),
				new System.Data.OleDb.OleDbParameter("SIGNUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "SIGNTIME"),
			});
			// 
			//cmdGetSignStatusCodeByValue
			//
			this.cmdGetSignStatusCodeByValue.CommandText = "SELECT CODE, REMOVED FROM SIGNSTATUS WHERE (VALUE = ?) AND (REMOVED = 0)";
			this.cmdGetSignStatusCodeByValue.Connection = this.OleDbConnection1;
			this.cmdGetSignStatusCodeByValue.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("VALUE", System.Data.OleDb.OleDbType.VarWChar, 64, "VALUE")
			});
			// 
			//cmdInsertSignStatus
			//
			this.cmdInsertSignStatus.CommandText = "INSERT INTO SIGNSTATUS (VALUE, REMOVED) VALUES (?, 0)";
			this.cmdInsertSignStatus.Connection = this.OleDbConnection1;
			this.cmdInsertSignStatus.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("VALUE", System.Data.OleDb.OleDbType.VarWChar, 64, "VALUE")
			});
			// 
			//cmdGetMaxSignatureVersionByPosCode
			//
			this.cmdGetMaxSignatureVersionByPosCode.CommandText = "SELECT MAX(SIGNVERSION) AS SIGNVERSION FROM SIGNATURE WHERE (POSCODE = ?)";
			this.cmdGetMaxSignatureVersionByPosCode.Connection = this.OleDbConnection1;
			this.cmdGetMaxSignatureVersionByPosCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.Integer, 4, "POSCODE")
			});
			// 
			//cmdGetMaxSignatureVersionByDevCode
			//
			this.cmdGetMaxSignatureVersionByDevCode.CommandText = "SELECT MAX(SIGNVERSION) AS SIGNVERSION FROM SIGNATURE WHERE (DEVCODE = ?)";
			this.cmdGetMaxSignatureVersionByDevCode.Connection = this.OleDbConnection1;
			this.cmdGetMaxSignatureVersionByDevCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.Integer, 4, "DEVCODE")
			});
			// 
			//cmdGetPositionStatus
			//
			this.cmdGetPositionStatus.CommandText = "SELECT STATUS FROM  POSITION WHERE (POSID = ?)";
			this.cmdGetPositionStatus.Connection = this.OleDbConnection1;
			this.cmdGetPositionStatus.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")
			});
			// 
			//cmdGetDeviceStatus
			//
			this.cmdGetDeviceStatus.CommandText = "SELECT STATUS FROM DEVICE WHERE (DEVID = ?)";
			this.cmdGetDeviceStatus.Connection = this.OleDbConnection1;
			this.cmdGetDeviceStatus.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID")
			});
			// 
			//cmdInsertATRow
			//
			this.cmdInsertATRow.CommandText = resources.GetString("cmdInsertATRow.CommandText");
			this.cmdInsertATRow.Connection = this.OleDbConnection1;
			this.cmdInsertATRow.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("APPLICATIONVERSION", System.Data.OleDb.OleDbType.VarWChar, 64, "APPLICATIONVERSION"),
				new System.Data.OleDb.OleDbParameter("LOGTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LOGTIME"),
				new System.Data.OleDb.OleDbParameter("OBJECT", System.Data.OleDb.OleDbType.VarWChar, 254, "OBJECT"),
				new System.Data.OleDb.OleDbParameter("OBJECTREF", System.Data.OleDb.OleDbType.VarWChar, 254, "OBJECTREF"),
				new System.Data.OleDb.OleDbParameter("PERSONID", System.Data.OleDb.OleDbType.VarWChar, 20, "PERSONID"),
				new System.Data.OleDb.OleDbParameter("PERSONNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "PERSONNAME"),
				new System.Data.OleDb.OleDbParameter("PERSONTITLE", System.Data.OleDb.OleDbType.VarWChar, 100, "PERSONTITLE"),
				new System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 254, "DESCRIPTION"),
				new System.Data.OleDb.OleDbParameter("LOGACTION", System.Data.OleDb.OleDbType.VarWChar, 64, "LOGACTION"),
				new System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 64, "TABLENAME"),
				new System.Data.OleDb.OleDbParameter("FIELDNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "FIELDNAME"),
				new System.Data.OleDb.OleDbParameter("FRIENDLYFIELDNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "FRIENDLYFIELDNAME"),
				new System.Data.OleDb.OleDbParameter("BEFOREVALUE", System.Data.OleDb.OleDbType.VarWChar, 2000, "BEFOREVALUE"),
				new System.Data.OleDb.OleDbParameter("AFTERVALUE", System.Data.OleDb.OleDbType.VarWChar, 2000, "AFTERVALUE"),
				new System.Data.OleDb.OleDbParameter("REVIEWED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REVIEWED"),
				new System.Data.OleDb.OleDbParameter("REVIEWTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "REVIEWTIME"),
				new System.Data.OleDb.OleDbParameter("REVIEWEDBY", System.Data.OleDb.OleDbType.VarWChar, 64, "REVIEWEDBY"),
				new System.Data.OleDb.OleDbParameter("LOGUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LOGUTCTIME"),
				new System.Data.OleDb.OleDbParameter("REVIEWUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "REVIEWUTCTIME")
			});
				
			// 
			//cmdGetSettingsXml
			//
			this.cmdGetSettingsXml.CommandText = "SELECT DATA FROM SETTINGS WHERE (ID = ?)";
			this.cmdGetSettingsXml.Connection = this.OleDbConnection1;
			this.cmdGetSettingsXml.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
				new System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 100, "ID")
			});
			// 
			//cmdUpdateWoTriggerRuleSettings
			//
			this.cmdUpdateWoTriggerRuleSettings.CommandText = "UPDATE SETTINGS SET DATA = ? WHERE (ID = ?)";
			this.cmdUpdateWoTriggerRuleSettings.Connection = this.OleDbConnection1;
			this.cmdUpdateWoTriggerRuleSettings.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
						new System.Data.OleDb.OleDbParameter("DATA", System.Data.OleDb.OleDbType.LongVarWChar),
				new System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 100, "ID")
			});
		}

		#region Component Designer generated code
		
		//Required by the Component Designer
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Shared, reusable commands created once. The method that uses each command overwrites its
		/// Connection, Transaction and parameter values, so values from a previous call remain
		/// until reassigned.
		/// </summary>
		internal System.Data.OleDb.OleDbCommand cmdGetDocuments;
		internal System.Data.OleDb.OleDbCommand cmdInsertApprove;
		internal System.Data.OleDb.OleDbCommand cmdGetSignStatusCodeByValue;
		internal System.Data.OleDb.OleDbCommand cmdInsertSignStatus;
		internal System.Data.OleDb.OleDbCommand cmdGetMaxSignatureVersionByPosCode;
		internal System.Data.OleDb.OleDbCommand cmdGetMaxSignatureVersionByDevCode;
		internal System.Data.OleDb.OleDbCommand cmdGetPositionStatus;
		internal System.Data.OleDb.OleDbCommand cmdGetDeviceStatus;
		internal System.Data.OleDb.OleDbCommand cmdInsertATRow;
		protected System.Data.OleDb.OleDbCommand cmdGetSettingsXml;
		protected System.Data.OleDb.OleDbCommand cmdUpdateWoTriggerRuleSettings;
		/// <summary>
		/// Default connection given to each command at setup; the methods replace it with the
		/// connection passed in by the caller.
		/// </summary>
		internal System.Data.OleDb.OleDbConnection OleDbConnection1;

		#endregion

		#region Common methods

		/// <summary>
		/// Handles informational messages from the default connection by ignoring them.
		/// </summary>
		private void OleDbConnection1_InfoMessage(object sender, OleDbInfoMessageEventArgs e)
		{
		}

		/// <summary>
		/// Returns the DOCUMENTS rows for one parent code and parent type as DocumentLink objects
		/// in an ArrayList. It returns null when there are no rows or reading fails, so callers
		/// must test for null rather than for an empty list.
		/// </summary>
		public System.Collections.ArrayList GetDocumentList(int parentCode, int parentTypeCode, IDbConnection connection, IDbTransaction transaction)
		{
			this.cmdGetDocuments.Connection = (OleDbConnection)connection;
			this.cmdGetDocuments.Transaction = (OleDbTransaction)transaction;
			this.cmdGetDocuments.Parameters["PARENTCODE"].Value = parentCode;
			this.cmdGetDocuments.Parameters["PARENTTYPECODE"].Value = parentTypeCode;
			
			// The reader is opened before the try, so an error from ExecuteReader itself
			// propagates to the caller instead of yielding null.
			IDataReader dr = this.cmdGetDocuments.ExecuteReader();
			ArrayList al = new ArrayList();

			try
			{
				while (dr.Read())
				{
					// CODE feeds both the constructor and DbCode; the empty first constructor
					// argument is passed as is.
					DocumentLink aDoc = new DocumentLink("", ReadDb.GetInt32(dr, "CODE"));
					aDoc.DbCode = ReadDb.GetInt32(dr, "CODE");
					aDoc.ParentCode = ReadDb.GetInt32(dr, "PARENTCODE");
					aDoc.ParentType = ReadDb.GetInt32(dr, "PARENTTYPECODE");
					aDoc.Description = ReadDb.GetString(dr, "DESCRIPTION");
					aDoc.Name = ReadDb.GetString(dr, "NAME");
					aDoc.SendToCalibrator = ReadDb.GetBool(dr, "SENDTOCALIBRATOR");
					aDoc.FileStoredInDatabase = ReadDb.GetBool(dr, "FILESTOREDINDATABASE");
					al.Add(aDoc);
				}
			}
			catch (Exception)
			{
				return null;
			}
			finally
			{
				// Closes the reader on every path, including the null return from the catch, so
				// the connection can run the next command.
				if (!dr.IsClosed)
				{
					dr.Close();
				}
			}

			if (al.Count > 0)
			{
				return al;
			}
			else
			{
				return null;
			}
		}

		#region Business Bridge DB version checking

		/// <summary>
		/// Fixed version string that INFO.VERSION is matched against first, and compared with when
		/// no other accepted version is supplied.
		/// </summary>
		public string BUSINESSBRIDGEDBINFOVERSION
		{
			get
			{
				return "1.31";
			}
		}

		//Returns 0 if other than ACCEPTED version, 1 if ACCEPTED version, 2 if older version, 3 if newer version
		public int MakeSureCorrectBusinessBridgeDbVersion(IDbConnection connection, IDbTransaction transaction, string acceptedDbVersion)
		{
			StringBuilder strSQL = new StringBuilder();

			try
			{
				//We check the VERSION field of the INFO record
				strSQL.Length = 0;
				strSQL.Append("SELECT VERSION FROM INFO");
				OleDbCommand selectCommand = new OleDbCommand(strSQL.ToString(), (OleDbConnection)connection, (OleDbTransaction)transaction);
				selectCommand.CommandTimeout = 120;
				// Reads the VERSION value. If INFO has no rows, ExecuteScalar returns null, the
				// ToString call throws, and the catch reports 0.
				string dbVersion = selectCommand.ExecuteScalar().ToString();
				selectCommand.Dispose();
				//If the version is the correct one, everything is fine
				if (dbVersion.Equals(BUSINESSBRIDGEDBINFOVERSION))
				{
					return 1;
				}

				// An empty or "N/A" accepted version falls back to comparing against
				// BUSINESSBRIDGEDBINFOVERSION.
				if (!string.IsNullOrEmpty(acceptedDbVersion) && acceptedDbVersion != "N/A")
				{
					if (dbVersion.Equals(acceptedDbVersion))
					{
						return 1;
					}
					else if (dbVersion.CompareTo(acceptedDbVersion) < 0)
					{
						return 2;
					}
					else if (dbVersion.CompareTo(acceptedDbVersion) > 0)
					{
						return 3;
					}
					else
					{
						return 0; //We do not know the DB version.
					}
				}
				else
				{
					//Otherwise, compare the content of the VERSION field with the correct one
					if (dbVersion.CompareTo(BUSINESSBRIDGEDBINFOVERSION) < 0)
					{
						//If version number is less than the correct one
						return 2;
					}
					else if (dbVersion.CompareTo(BUSINESSBRIDGEDBINFOVERSION) > 0)
					{
						return 3;
					}
					else
					{
						return 0; //We do not know the DB version.
					}
				}
			}
			catch
			{
				return 0; //We do not know the DB version. Probably the whole ELVILIX DB structure is an old one.
			}
		}

		#endregion

		/// <summary>
		/// Records an approval signature for a position, a device or both within the caller's
		/// transaction, and a zero code skips that target. Any exception returns false with its
		/// message. Nothing is rolled back here, so a failure after the first insert leaves that
		/// row to the caller's transaction handling.
		/// </summary>
		public bool ApprovePositionDevice(int posCode, int devCode, string signatureStatus, string signedByID, 
			string signedByName, string signedByTitle, int ATCode, IDbConnection connection, IDbTransaction transaction, out string errorMsg)
		{
			try
			{
				errorMsg = "";
				//Search proper (active) SIGNATURESTATUS record
				this.cmdGetSignStatusCodeByValue.Connection = (OleDbConnection)connection;
				this.cmdGetSignStatusCodeByValue.Transaction = (OleDbTransaction)transaction;
				this.cmdGetSignStatusCodeByValue.Parameters["VALUE"].Value = signatureStatus;
				// Looks up the active SIGNSTATUS code for the status text; ExecuteScalar takes
				// CODE from the first matching row.
				object siStCode = this.cmdGetSignStatusCodeByValue.ExecuteScalar();
				//If it is not found, create it
				if (siStCode == null)
				{
					// A missing status is inserted and then read back with the same lookup, so the
					// new code comes from the database within the same transaction.
					this.cmdInsertSignStatus.Connection = (OleDbConnection)connection;
					this.cmdInsertSignStatus.Transaction = (OleDbTransaction)transaction;
					this.cmdInsertSignStatus.Parameters["VALUE"].Value = signatureStatus;
					this.cmdInsertSignStatus.ExecuteNonQuery();
					this.cmdGetSignStatusCodeByValue.Connection = (OleDbConnection)connection;
					this.cmdGetSignStatusCodeByValue.Transaction = (OleDbTransaction)transaction;
					this.cmdGetSignStatusCodeByValue.Parameters["VALUE"].Value = signatureStatus;
					siStCode = this.cmdGetSignStatusCodeByValue.ExecuteScalar();
				}

				object posSignVersion = null;
				if (posCode != 0)
				{
					//SIGNTIME and SIGNUTCTIME of the SIGNATURE record
					DateTime signTime = System.DateTime.Now;
				
					//Determine SIGNVERSION
					//Get MAX(SIGNVERSION), then +1
					this.cmdGetMaxSignatureVersionByPosCode.Connection = (OleDbConnection)connection;
					this.cmdGetMaxSignatureVersionByPosCode.Transaction = (OleDbTransaction)transaction;
					this.cmdGetMaxSignatureVersionByPosCode.Parameters["POSCODE"].Value = posCode;
					posSignVersion = this.cmdGetMaxSignatureVersionByPosCode.ExecuteScalar();
					// MAX over no matching rows yields DBNull, so a position's first signature
					// gets version 1. Otherwise a stored maximum of 3 gives version 4.
					if (posSignVersion == null || posSignVersion == System.DBNull.Value)
					{
						posSignVersion = 1;
					}
					else
					{
						posSignVersion = int.Parse(posSignVersion.ToString()) + 1;
					}
					
					//Insert new SIGNATURE record
					this.cmdInsertApprove.Connection = (OleDbConnection)connection;
					this.cmdInsertApprove.Transaction = (OleDbTransaction)transaction;
					this.cmdInsertApprove.Parameters["POSCODE"].Value = posCode;
					// Each SIGNATURE row belongs to one target only, so the other code is stored
					// as NULL.
					this.cmdInsertApprove.Parameters["DEVCODE"].Value = System.DBNull.Value;
					this.cmdInsertApprove.Parameters["SIGNTIME"].Value = signTime;
					this.cmdInsertApprove.Parameters["SIGNUTCTIME"].Value = signTime.ToUniversalTime();
					// A zero audit-trail code is stored as NULL rather than 0.
					if (ATCode != 0)
					{
						this.cmdInsertApprove.Parameters["DBLOGCODE"].Value = ATCode;
					}
					else
					{
						this.cmdInsertApprove.Parameters["DBLOGCODE"].Value = System.DBNull.Value;
					}
					this.cmdInsertApprove.Parameters["SIGNVERSION"].Value = posSignVersion;
					this.cmdInsertApprove.Parameters["SIGNSTATUSCODE"].Value = siStCode;
					this.cmdInsertApprove.Parameters["SIGNEDBYID"].Value = signedByID;
					this.cmdInsertApprove.Parameters["SIGNEDBYNAME"].Value = signedByName;
					this.cmdInsertApprove.Parameters["SIGNEDBYTITLE"].Value = signedByTitle;
					this.cmdInsertApprove.Parameters["ISAPPROVED"].Value = 1;
					this.cmdInsertApprove.ExecuteNonQuery();
				}

				object devSignVersion = null;
				// The device gets its own row and its own version sequence, counted by DEVCODE
				// independently of the position.
				if (devCode != 0)
				{
					//SIGNTIME and SIGNUTCTIME of the SIGNATURE record
					DateTime signTime = System.DateTime.Now;
				
					//Determine SIGNVERSION
					//Get MAX(SIGNVERSION), then +1
					this.cmdGetMaxSignatureVersionByDevCode.Connection = (OleDbConnection)connection;
					this.cmdGetMaxSignatureVersionByDevCode.Transaction = (OleDbTransaction)transaction;
					this.cmdGetMaxSignatureVersionByDevCode.Parameters["DEVCODE"].Value = devCode;
					devSignVersion = this.cmdGetMaxSignatureVersionByDevCode.ExecuteScalar();
					if (devSignVersion == null || devSignVersion == System.DBNull.Value)
					{
						devSignVersion = 1;
					}
					else
					{
						devSignVersion = int.Parse(devSignVersion.ToString()) + 1;
					}
					
					//Insert new SIGNATURE record
					this.cmdInsertApprove.Connection = (OleDbConnection)connection;
					this.cmdInsertApprove.Transaction = (OleDbTransaction)transaction;
					this.cmdInsertApprove.Parameters["POSCODE"].Value = System.DBNull.Value;
					this.cmdInsertApprove.Parameters["DEVCODE"].Value = devCode;
					this.cmdInsertApprove.Parameters["SIGNTIME"].Value = signTime;
					this.cmdInsertApprove.Parameters["SIGNUTCTIME"].Value = signTime.ToUniversalTime();
					if (ATCode != 0)
					{
						this.cmdInsertApprove.Parameters["DBLOGCODE"].Value = ATCode;
					}
					else
					{
						this.cmdInsertApprove.Parameters["DBLOGCODE"].Value = System.DBNull.Value;
					}
					this.cmdInsertApprove.Parameters["SIGNVERSION"].Value = devSignVersion;
					this.cmdInsertApprove.Parameters["SIGNSTATUSCODE"].Value = siStCode;
					this.cmdInsertApprove.Parameters["SIGNEDBYID"].Value = signedByID;
					this.cmdInsertApprove.Parameters["SIGNEDBYNAME"].Value = signedByName;
					this.cmdInsertApprove.Parameters["SIGNEDBYTITLE"].Value = signedByTitle;
					this.cmdInsertApprove.Parameters["ISAPPROVED"].Value = 1;
					this.cmdInsertApprove.ExecuteNonQuery();
				}
				return true;
			}
			catch(Exception exc)
			{
				errorMsg = exc.Message;
				return false;
			}
		}

		/// <summary>
		/// Checks the STATUS of a position and then of a device by their IDs, and a null or empty
		/// ID skips that check. A nonzero status is returned, cast to CheckOutStatus, together with
		/// an error message.
		/// </summary>
		public CheckOutStatus VerifyPositionDeviceStatus(string posID, string devID, IDbConnection connection, IDbTransaction transaction, out string errorMsg)
		{
			int mStatus = 0;
			errorMsg = "";
			IDataReader dr = null;

			if (posID != null && (posID.Length > 0))
			{
				this.cmdGetPositionStatus.Connection = (OleDbConnection)connection;
				this.cmdGetPositionStatus.Transaction = (OleDbTransaction)transaction;
				this.cmdGetPositionStatus.Parameters["POSID"].Value = posID;
				dr = this.cmdGetPositionStatus.ExecuteReader();

				try
				{
					// A missing position row leaves mStatus at 0 and falls through to the device
					// check, and a zero status also continues.
					if (dr.Read())
					{
						mStatus = ReadDb.GetInt32(dr, "STATUS");
						if (mStatus != 0)
						{
							errorMsg = "Position is checked out in ELVILIX database. Position update is not allowed!";
							return (CheckOutStatus)mStatus;
						}
					}
				}
				catch
				{
					// A read failure is reported as StatusError; the finally block still closes
					// the reader.
					return CheckOutStatus.StatusError;
				}
				finally
				{
					if (!dr.IsClosed)
					{
						dr.Close();
					}
				}
			}

			if (devID != null && (devID.Length > 0))
			{
				this.cmdGetDeviceStatus.Connection = (OleDbConnection)connection;
				this.cmdGetDeviceStatus.Transaction = (OleDbTransaction)transaction;
				this.cmdGetDeviceStatus.Parameters["DEVID"].Value = devID;
				dr = this.cmdGetDeviceStatus.ExecuteReader();

				try
				{
					// Unlike the position branch, a found device row returns its status even when
					// it is 0; only a nonzero status sets the message.
					if (dr.Read())
					{
						mStatus = ReadDb.GetInt32(dr, "STATUS");
						if (mStatus != 0)
							errorMsg = "Device is checked out in ELVILIX database. Device update is not allowed!";
						return (CheckOutStatus)mStatus;
					}
				}
				catch
				{
					return CheckOutStatus.StatusError;
				}
				finally
				{
					if (!dr.IsClosed)
					{
						dr.Close();
					}
				}
			}

			// Every path that reaches here has mStatus 0, because nonzero statuses and found
			// device rows return earlier.
			return (CheckOutStatus)mStatus;
		}

		/// <summary>
		/// Saves the ATRow to the database.
		/// Returns the ATCode of the inserted ATRow or 0 in case of any error.
		/// </summary>
		public int SaveATRow(bool bUTC, AuditLogRow atRow, IDbConnection connection, IDbTransaction transaction, out string errorMsg)
		{
			errorMsg = "";
			int ATCode = 0;
			try
			{
				// The command is shared, so its parameters are handed to Helpers.ClearParameters
				// first. Any field skipped below for being null or empty keeps whatever value that
				// call leaves, rather than one from a previous row.
				OleDbParameterCollection myParams = this.cmdInsertATRow.Parameters;
				Helpers.ClearParameters(ref myParams);

				this.cmdInsertATRow.Connection = (OleDbConnection)connection;
				this.cmdInsertATRow.Transaction = (OleDbTransaction)transaction;
				if (!string.IsNullOrEmpty(atRow.ApplicationVersion))
				{
					this.cmdInsertATRow.Parameters["APPLICATIONVERSION"].Value = atRow.ApplicationVersion;
				}
				DateTime LogTime = System.DateTime.Now;
				// bUTC changes only LOGTIME: true stores the UTC instant and false the local clock
				// time, while LOGUTCTIME always receives UTC.
				if (bUTC)
				{
					this.cmdInsertATRow.Parameters["LOGTIME"].Value = LogTime.ToUniversalTime();
				}
				else
				{
					this.cmdInsertATRow.Parameters["LOGTIME"].Value = LogTime;
				}
				this.cmdInsertATRow.Parameters["LOGUTCTIME"].Value = LogTime.ToUniversalTime();
				if (!string.IsNullOrEmpty(atRow.ObjectName))
				{
					this.cmdInsertATRow.Parameters["OBJECT"].Value = atRow.ObjectName;
				}
				if (!string.IsNullOrEmpty(atRow.ObjectRef))
				{
					this.cmdInsertATRow.Parameters["OBJECTREF"].Value = atRow.ObjectRef;
				}
				if (!string.IsNullOrEmpty(atRow.UserId))
				{
					this.cmdInsertATRow.Parameters["PERSONID"].Value = atRow.UserId;
				}
				if (!string.IsNullOrEmpty(atRow.UserName))
				{
					this.cmdInsertATRow.Parameters["PERSONNAME"].Value = atRow.UserName;
				}
				if (!string.IsNullOrEmpty(atRow.UserTitle))
				{
					this.cmdInsertATRow.Parameters["PERSONTITLE"].Value = atRow.UserTitle;
				}
				if (!string.IsNullOrEmpty(atRow.ChangeDescription))
				{
					this.cmdInsertATRow.Parameters["DESCRIPTION"].Value = atRow.ChangeDescription;
				}
				if (!string.IsNullOrEmpty(atRow.ChangeAction))
				{
					this.cmdInsertATRow.Parameters["LOGACTION"].Value = atRow.ChangeAction;
				}
				if (!string.IsNullOrEmpty(atRow.Table))
				{
					this.cmdInsertATRow.Parameters["TABLENAME"].Value = atRow.Table;
				}
				if (!string.IsNullOrEmpty(atRow.Field))
				{
					this.cmdInsertATRow.Parameters["FIELDNAME"].Value = atRow.Field;
				}
				if (!string.IsNullOrEmpty(atRow.FriendField))
				{
					this.cmdInsertATRow.Parameters["FRIENDLYFIELDNAME"].Value = atRow.FriendField;
				}
				if (atRow.ValueBefore != null && !string.IsNullOrEmpty(atRow.ValueBefore.ToString()))
				{
					// Before and after values are cut to their first 1000 characters, so a
					// 1500-character value is stored as characters 0 to 999. Shorter values pass
					// unchanged.
					if (atRow.ValueBefore.ToString().Length > 1000)
					{
						this.cmdInsertATRow.Parameters["BEFOREVALUE"].Value = atRow.ValueBefore.ToString().Substring(0, 1000);
					}
					else
					{
						this.cmdInsertATRow.Parameters["BEFOREVALUE"].Value = atRow.ValueBefore.ToString();
					}
				}
				if (atRow.ValueAfter != null && !string.IsNullOrEmpty(atRow.ValueAfter.ToString()))
				{
					if (atRow.ValueAfter.ToString().Length > 1000)
					{
						this.cmdInsertATRow.Parameters["AFTERVALUE"].Value = atRow.ValueAfter.ToString().Substring(0, 1000);
					}
					else
					{
						this.cmdInsertATRow.Parameters["AFTERVALUE"].Value = atRow.ValueAfter.ToString();
					}
				}
				// A new audit row always starts unreviewed, with no review time or reviewer.
				this.cmdInsertATRow.Parameters["REVIEWED"].Value = false;
				this.cmdInsertATRow.Parameters["REVIEWTIME"].Value = System.DBNull.Value;
				this.cmdInsertATRow.Parameters["REVIEWUTCTIME"].Value = System.DBNull.Value;
				this.cmdInsertATRow.Parameters["REVIEWEDBY"].Value = System.DBNull.Value;

				this.cmdInsertATRow.CommandTimeout = 40;
				this.cmdInsertATRow.ExecuteNonQuery();

				StringBuilder strSQL = new StringBuilder();
				strSQL.Length = 0;
				strSQL.Append("SELECT MAX(CODE) AS CODE FROM DBLOG WHERE (PERSONID = ? OR PERSONID IS NULL AND ? IS NULL) AND (OBJECTREF = ? OR OBJECTREF IS NULL AND ? IS NULL)");
				OleDbCommand selectCommand = new OleDbCommand(strSQL.ToString(), (OleDbConnection)connection, (OleDbTransaction)transaction);
				// OLE DB binds positionally, so PERSONID and OBJECTREF are each supplied twice:
				// once for the equality test and once for the IS NULL test. Because AND binds
				// tighter than OR, a NULL person ID matches rows whose PERSONID is NULL.
				selectCommand.Parameters.Add("PERSONID", OleDbType.VarWChar, 20).Value = this.cmdInsertATRow.Parameters["PERSONID"].Value;
				selectCommand.Parameters.Add("PERSONIDNULL", OleDbType.VarWChar, 20).Value = this.cmdInsertATRow.Parameters["PERSONID"].Value;
				selectCommand.Parameters.Add("OBJECTREF", OleDbType.VarWChar, 254).Value = this.cmdInsertATRow.Parameters["OBJECTREF"].Value;
				selectCommand.Parameters.Add("OBJECTREFNULL", OleDbType.VarWChar, 254).Value = this.cmdInsertATRow.Parameters["OBJECTREF"].Value;
				selectCommand.CommandTimeout = 120;
				// The returned ATCode is the highest CODE in DBLOG among the rows of this row's user
				// and object, as just inserted, so an audit row that another session adds meanwhile
				// for another user or object is not taken. It stays 0 if the result is missing or
				// not numeric, or if any step throws.
				object lastIndex = selectCommand.ExecuteScalar();
				selectCommand.Dispose();
				if (lastIndex != null && Information.IsNumeric(lastIndex))
				{
					// Converted with the invariant culture so the code is read the same way
					// regardless of the thread's culture.
					ATCode = Convert.ToInt32(lastIndex, CultureInfo.InvariantCulture);
				}
			}
			catch (Exception exc)
			{
				errorMsg = exc.Message;
			}
			return ATCode;
		}

		//Returns the datetime format that should be used for creating ATRows
		//FORMAT AT: 1 => UTC
		//FORMAT AT: 2 => CLIENT TIME
		public int GetATTimeFormat(IDbConnection connection, IDbTransaction transaction)
		{
			int ATTF;
			// Reads the audit-trail settings XML and takes the ATTimeFormat element directly under
			// its root; text that is not an integer falls back to 2.
			XmlDocument xmld = ReadSettingData("BrideLia.AppSettings+AuditTrailClass.xml", connection, transaction);
			if (!int.TryParse(xmld.DocumentElement.SelectSingleNode("ATTimeFormat").InnerText, out ATTF))
				ATTF = 2;
			return ATTF;
		}

		/// <summary>
		/// Ensures the general settings XML has a WoTriggerRule element. It sets the element to
		/// SAVED when woTriggerRule is "SAVED" and to APPROVED otherwise, and writes the row back
		/// only when its test finds a change. It has no catch, so database and XML errors reach the
		/// caller.
		/// </summary>
		public void UpdateWoTriggerRuleToGeneralSettings(string woTriggerRule, IDbConnection connection, IDbTransaction transaction)
		{
			//Read Settings data
			this.cmdGetSettingsXml.Connection = (OleDbConnection)connection;
			this.cmdGetSettingsXml.Transaction = (OleDbTransaction)transaction;
			this.cmdGetSettingsXml.Parameters["ID"].Value = "BrideLia.AppSettings+GeneralSettingsClass.xml";
			object dataO = this.cmdGetSettingsXml.ExecuteScalar();

			//If still has not WoTriggerRule option
			bool newTagForced = false;
			// The check is a plain text search on the serialized XML, not an XML query.
			if (!dataO.ToString().Contains("<WoTriggerRule>"))
			{
				XmlDocument xmld = new XmlDocument();
				xmld.LoadXml(dataO.ToString());

				XmlNode parentNode = xmld.SelectSingleNode("//GeneralSettingsClass");
				// If AllowFileStoringInDatabase is absent, afterNode is null and InsertAfter
				// places the new element first under the parent.
				XmlNode afterNode = xmld.SelectSingleNode("//AllowFileStoringInDatabase");//we should insert after this node
				XmlNode newNode = xmld.CreateNode(XmlNodeType.Element, "WoTriggerRule", null);
				newNode.InnerText = "SAVED";//Default value
				parentNode.InsertAfter(newNode, afterNode);
				// From here dataO holds the string reserialized from the DOM instead of the value
				// read from the database.
				dataO = xmld.InnerXml;

				//Skip the next if-part and update serialized settings to new one
				newTagForced = true;
			}
			
			//If rule is changed or newTag forced
			if (!dataO.ToString().Contains(woTriggerRule) | newTagForced)
			{
				//Change the current rule to the new one
				if (woTriggerRule.Equals("SAVED"))
				{
					// Replace matches only the exact element text, so a tag holding any other
					// value is written back unchanged.
					dataO = dataO.ToString().Replace("<WoTriggerRule>APPROVED</WoTriggerRule>",
						"<WoTriggerRule>SAVED</WoTriggerRule>");
				}
				else
				{
					dataO = dataO.ToString().Replace("<WoTriggerRule>SAVED</WoTriggerRule>",
						"<WoTriggerRule>APPROVED</WoTriggerRule>");
				}

				//Update the settings
				this.cmdUpdateWoTriggerRuleSettings.Connection = (OleDbConnection)connection;
				this.cmdUpdateWoTriggerRuleSettings.Transaction = (OleDbTransaction)transaction;
				this.cmdUpdateWoTriggerRuleSettings.Parameters["ID"].Value = "BrideLia.AppSettings+GeneralSettingsClass.xml";
				this.cmdUpdateWoTriggerRuleSettings.Parameters["DATA"].Value = dataO.ToString();
				this.cmdUpdateWoTriggerRuleSettings.ExecuteNonQuery();
			}
		}

		#endregion

		/// <summary>
		/// Reads the MobileSecurityPlus element under the general settings root. bool.Parse accepts
		/// True or False in any letter case and throws FormatException for other text.
		/// </summary>
		public bool IsMobileSecurityPlusEnabled(IDbConnection connection, IDbTransaction transaction)
		{
			XmlDocument xmld = ReadSettingData("BrideLia.AppSettings+GeneralSettingsClass.xml", connection, transaction);
			return bool.Parse(xmld.DocumentElement.SelectSingleNode("MobileSecurityPlus").InnerText);
		}

		/// <summary>
		/// Fetches the DATA column of the SETTINGS row with the given ID and parses it into an
		/// XmlDocument. A missing row gives null from ExecuteScalar, so ToString throws before any
		/// parsing.
		/// </summary>
		private XmlDocument ReadSettingData(string settingId, IDbConnection connection, IDbTransaction transaction)
		{
			//Read Settings data
			this.cmdGetSettingsXml.Connection = (OleDbConnection)connection;
			this.cmdGetSettingsXml.Transaction = (OleDbTransaction)transaction;
			this.cmdGetSettingsXml.Parameters["ID"].Value = settingId;
			object dataO = this.cmdGetSettingsXml.ExecuteScalar();
			XmlDocument xmld = new XmlDocument();
			xmld.LoadXml(dataO.ToString());
			return xmld;
		}
	}
}
