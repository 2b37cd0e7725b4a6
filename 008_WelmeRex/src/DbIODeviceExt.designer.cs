namespace WelmeRex
{
	using System.Data;
	using System.Data.OleDb;
	using System;
	using System.ComponentModel;
	
	
	public class DbIODeviceExt : Component
	{

		private IContainer components;

		internal OleDbCommand cmdGetDeviceDataByDevID;

		internal OleDbCommand cmdUpdateDevice;

		internal OleDbConnection OleDbConnection1;

		private DbIODevice DbIODevice;


		private DbIOGeneralExt DbIOGeneralExt;

		internal OleDbCommand cmdGetDeviceDataByEventCode;

		private DbIOPerson DbIOPerson;

		public DbIODeviceExt(IContainer Container) : this()
		{

			Container.Add(this);
		}
		public DbIODeviceExt() 
		{

			//Dieser Aufruf ist für den Komponenten-Designer erforderlich.
			InitializeComponent();

			//Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu
			this.DbIODevice = new DbIODevice();
			this.DbIOGeneralExt = new DbIOGeneralExt();
			this.DbIOPerson = new DbIOPerson();

		}

		//Component überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		//HINWEIS: Die folgende Prozedur ist für den Komponenten-Designer erforderlich
		//Sie kann mit dem Komponenten-Designer modifiziert werden.  
		//Verwenden Sie nicht den Code-Editor zur Bearbeitung.
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DbIODeviceExt));
			this.OleDbConnection1 = new System.Data.OleDb.OleDbConnection();
			this.cmdGetDeviceDataByDevID = new System.Data.OleDb.OleDbCommand();
			this.cmdUpdateDevice = new System.Data.OleDb.OleDbCommand();
			this.cmdGetDeviceDataByEventCode = new System.Data.OleDb.OleDbCommand();
			//
			//OleDbConnection1
			//
			this.OleDbConnection1.ConnectionString = "Provider=SQLNCLI.1;Data Source=db-host.example\\CMXSQLEXPRESS;User " + "ID=sa;Initial Catalog=ELVILIX_Demo_Database";
			this.OleDbConnection1.InfoMessage += new OleDbInfoMessageEventHandler(this.OleDbConnection1_InfoMessage);
			//
			//cmdGetDeviceDataByDevID
			//
			this.cmdGetDeviceDataByDevID.CommandText = (string)resources.GetString("cmdGetDeviceDataByDevID.CommandText");
			this.cmdGetDeviceDataByDevID.Connection = this.OleDbConnection1;
			this.cmdGetDeviceDataByDevID.Parameters.AddRange(new OleDbParameter[] {
				new OleDbParameter("DEVID", OleDbType.VarWChar, 65, "DEVID")});
			//
			//cmdUpdateDevice
			//
			this.cmdUpdateDevice.CommandText = (string)resources.GetString("cmdUpdateDevice.CommandText");
			this.cmdUpdateDevice.Connection = this.OleDbConnection1;
			this.cmdUpdateDevice.Parameters.AddRange(new OleDbParameter[] {
				new OleDbParameter("DEVID", OleDbType.VarWChar, 65, "DEVID"),
				new OleDbParameter("ISACTIVE", OleDbType.Integer, 4, "ISACTIVE"),
				new OleDbParameter("SERNO", OleDbType.VarWChar, 25, "SERNO"),
				new OleDbParameter("PURCHDATE", OleDbType.DBTimeStamp, 8, "PURCHDATE"),
				new OleDbParameter("MODELCODE", OleDbType.Integer, 4, "MODELCODE"),
				new OleDbParameter("OWNERGROUPCODE", OleDbType.Integer, 4, "OWNERGROUPCODE"),
				new OleDbParameter("OWNERPERSONCODE", OleDbType.Integer, 4, "OWNERPERSONCODE"),
				new OleDbParameter("NOTE", OleDbType.VarWChar, 1073741823, "NOTE"),
				new OleDbParameter("UFTEXT1", OleDbType.VarWChar, 254, "UFTEXT1"),
				new OleDbParameter("UFTEXT2", OleDbType.VarWChar, 254, "UFTEXT2"),
				new OleDbParameter("UFTEXT3", OleDbType.VarWChar, 254, "UFTEXT3"),
				new OleDbParameter("UFTEXT4", OleDbType.VarWChar, 254, "UFTEXT4"),
				new OleDbParameter("UFTEXT5", OleDbType.VarWChar, 254, "UFTEXT5"),
				new OleDbParameter("UFBOOLEAN1", OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"),
				new OleDbParameter("UFBOOLEAN2", OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"),
				new OleDbParameter("UFBOOLEAN3", OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"),
				new OleDbParameter("UFBOOLEAN4", OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"),
				new OleDbParameter("UFBOOLEAN5", OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"),
				new OleDbParameter("SENSORSERIALNUMBER", OleDbType.VarWChar, 50, "SENSORSERIALNUMBER"),
				new OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "DEVCODE", System.Data.DataRowVersion.Original, null)});
			//
			//cmdGetDeviceDataByEventCode
			//
			this.cmdGetDeviceDataByEventCode.CommandText = (string)resources.GetString("cmdGetDeviceDataByEventCode.CommandText");
			this.cmdGetDeviceDataByEventCode.Connection = this.OleDbConnection1;
			this.cmdGetDeviceDataByEventCode.Parameters.AddRange(new OleDbParameter[] {
				new OleDbParameter("EVENTCODE", OleDbType.Integer, 4, "EVENTCODE")});
		}

		private void OleDbConnection1_InfoMessage(object sender, OleDbInfoMessageEventArgs e)
		{
		}

		public ValtaRa.InstrumentFunction GetDeviceData(ValtaRa.InstrumentFunction instruFunc, IDbConnection connection, IDbTransaction transaction)
		{

			return GetDeviceData(false, 0, instruFunc, connection, transaction);

		}


		public ValtaRa.InstrumentFunction GetDeviceData(bool bHistory, int eventCode, ValtaRa.InstrumentFunction instruFunc, IDbConnection connection, IDbTransaction transaction)
		{

			if (instruFunc.DeviceID == null || (instruFunc.DeviceID != null && instruFunc.DeviceID.Length == 0))
			{
				return instruFunc;
			}

			PrivoTia.PelbeRia instruFuncExt = (PrivoTia.PelbeRia)instruFunc;

			instruFuncExt.DeviceActive = true;

			IDataReader reader;
			if (bHistory)
			{
				cmdGetDeviceDataByEventCode.Connection = (OleDbConnection)connection;
				cmdGetDeviceDataByEventCode.Transaction = (OleDbTransaction)transaction;
				cmdGetDeviceDataByEventCode.Parameters["EVENTCODE"].Value = eventCode;
				reader = cmdGetDeviceDataByEventCode.ExecuteReader();
			}
			else
			{
				cmdGetDeviceDataByDevID.Connection = (OleDbConnection)connection;
				cmdGetDeviceDataByDevID.Transaction = (OleDbTransaction)transaction;
				cmdGetDeviceDataByDevID.Parameters["DEVID"].Value = instruFunc.DeviceID;
				reader = cmdGetDeviceDataByDevID.ExecuteReader();
			}

			try
			{
				if (reader.Read())
				{
					instruFuncExt.DeviceID = instruFunc.DeviceID;
					if (!AldeNex.ReadDb.IsNull(reader, "ISACTIVE") && AldeNex.ReadDb.GetInt32(reader, "ISACTIVE") == 1)
					{
						instruFuncExt.DeviceActive = true;
					}
					else
					{
						instruFuncExt.DeviceActive = false;
					}
					instruFuncExt.DeviceSerialNumber = AldeNex.ReadDb.GetString(reader, "SERNO");
					instruFuncExt.DeviceSensorSerialNumber = AldeNex.ReadDb.GetString(reader, "SENSORSERIALNUMBER");
					instruFuncExt.DevicePurchDate = AldeNex.ReadDb.GetDateTime(reader, "PURCHDATE");
					instruFuncExt.DeviceModel = AldeNex.ReadDb.GetString(reader, "MODELID");
					instruFuncExt.DeviceModelManufacturer = AldeNex.ReadDb.GetString(reader, "MANUFACTURER");
					instruFuncExt.DeviceNote = AldeNex.ReadDb.GetString(reader, "NOTE");
					instruFuncExt.DeviceUFText1 = AldeNex.ReadDb.GetString(reader, "UFTEXT1");
					instruFuncExt.DeviceUFText2 = AldeNex.ReadDb.GetString(reader, "UFTEXT2");
					instruFuncExt.DeviceUFText3 = AldeNex.ReadDb.GetString(reader, "UFTEXT3");
					instruFuncExt.DeviceUFText4 = AldeNex.ReadDb.GetString(reader, "UFTEXT4");
					instruFuncExt.DeviceUFText5 = AldeNex.ReadDb.GetString(reader, "UFTEXT5");
					instruFuncExt.DeviceUFCheck1 = AldeNex.ReadDb.GetBool(reader, "UFBOOLEAN1");
					instruFuncExt.DeviceUFCheck2 = AldeNex.ReadDb.GetBool(reader, "UFBOOLEAN2");
					instruFuncExt.DeviceUFCheck3 = AldeNex.ReadDb.GetBool(reader, "UFBOOLEAN3");
					instruFuncExt.DeviceUFCheck4 = AldeNex.ReadDb.GetBool(reader, "UFBOOLEAN4");
					instruFuncExt.DeviceUFCheck5 = AldeNex.ReadDb.GetBool(reader, "UFBOOLEAN5");
					instruFuncExt.DeviceOwner = AldeNex.ReadDb.GetString(reader, "PERSONNAME");
					instruFuncExt.DeviceOwnerGroup = AldeNex.ReadDb.GetString(reader, "GROUPNAME");

					if (bHistory)
					{
						instruFuncExt.DeviceDocumentLinks = DbIOGeneralExt.GetDocumentList(eventCode, (int)ValtaRa.Constants.ParentTypes.DEVICEHISTORY, connection, transaction);
					}
					else
					{
						instruFuncExt.DeviceDocumentLinks = DbIOGeneralExt.GetDocumentList(AldeNex.ReadDb.GetInt32(reader, "DEVCODE"), (int)ValtaRa.Constants.ParentTypes.DEVICE, connection, transaction);
					}
				}
				else
				{
					reader.Close();
				}
			}
			catch (System.Exception)
			{
				throw;
			}
			finally
			{
				if ((reader != null) && !(reader.IsClosed))
				{
					reader.Close();
				}
			}

			return instruFuncExt;

		}


		public bool UpdateDevice(int devCode, ValtaRa.InstrumentFunction instruFun, ref string sNewManufModel, IDbConnection connection, IDbTransaction transaction)
		{

			try
			{
				cmdUpdateDevice.Connection = (OleDbConnection)connection;
				cmdUpdateDevice.Transaction = (OleDbTransaction)transaction;

				cmdUpdateDevice.Parameters["DEVCODE"].Value = devCode;
				if (instruFun.DeviceID == null || (instruFun.DeviceID != null && instruFun.DeviceID.Length == 0))
				{
					instruFun.DeviceID = instruFun.PositionID;
				}
				cmdUpdateDevice.Parameters["DEVID"].Value = instruFun.DeviceID;
				if (!string.IsNullOrEmpty(instruFun.DeviceSerialNumber))
				{
					cmdUpdateDevice.Parameters["SERNO"].Value = instruFun.DeviceSerialNumber;
				}
				else
				{
					cmdUpdateDevice.Parameters["SERNO"].Value = System.DBNull.Value;
				}
				if (!string.IsNullOrEmpty(instruFun.DeviceSensorSerialNumber))
				{
					cmdUpdateDevice.Parameters["SENSORSERIALNUMBER"].Value = instruFun.DeviceSensorSerialNumber;
				}
				else
				{
					cmdUpdateDevice.Parameters["SENSORSERIALNUMBER"].Value = System.DBNull.Value;
				}
				int modelCode = 0;
				if (!string.IsNullOrEmpty(instruFun.DeviceModel) && !string.IsNullOrEmpty(instruFun.DeviceModelManufacturer))
				{
					modelCode = DbIODevice.GetDeviceModelCode(instruFun.DeviceModel, instruFun.DeviceModelManufacturer, connection, transaction);
					if (modelCode == 0)
					{
						PrivoTia.Manufacturer manuf = new PrivoTia.Manufacturer();
						// we don't have detailed Manufacturer information here
						manuf.Name = instruFun.DeviceModelManufacturer;
						DbIODevice.AddManufacturerToDatabase(manuf, connection, transaction);
						PrivoTia.DeviceModel model = new PrivoTia.DeviceModel();
						model.Manufacturer = instruFun.DeviceModelManufacturer;
						model.ID = instruFun.DeviceModel;
						DbIODevice.AddDeviceModelToDatabase(model, connection, transaction);

						modelCode = DbIODevice.GetDeviceModelCode(instruFun.DeviceModel, instruFun.DeviceModelManufacturer, connection, transaction);
						sNewManufModel = model.Manufacturer + "/" + model.ID;
					}
				}
				if (modelCode == 0)
				{
					cmdUpdateDevice.Parameters["MODELCODE"].Value = System.DBNull.Value;
				}
				else
				{
					cmdUpdateDevice.Parameters["MODELCODE"].Value = modelCode;
				}
				if (!string.IsNullOrEmpty(instruFun.DeviceUFText1))
				{
					cmdUpdateDevice.Parameters["UFTEXT1"].Value = instruFun.DeviceUFText1;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFTEXT1"].Value = System.DBNull.Value;
				}
				if (!string.IsNullOrEmpty(instruFun.DeviceUFText2))
				{
					cmdUpdateDevice.Parameters["UFTEXT2"].Value = instruFun.DeviceUFText2;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFTEXT2"].Value = System.DBNull.Value;
				}
				if (!string.IsNullOrEmpty(instruFun.DeviceUFText3))
				{
					cmdUpdateDevice.Parameters["UFTEXT3"].Value = instruFun.DeviceUFText3;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFTEXT3"].Value = System.DBNull.Value;
				}
				if (!string.IsNullOrEmpty(instruFun.DeviceUFText4))
				{
					cmdUpdateDevice.Parameters["UFTEXT4"].Value = instruFun.DeviceUFText4;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFTEXT4"].Value = System.DBNull.Value;
				}
				if (!string.IsNullOrEmpty(instruFun.DeviceUFText5))
				{
					cmdUpdateDevice.Parameters["UFTEXT5"].Value = instruFun.DeviceUFText5;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFTEXT5"].Value = System.DBNull.Value;
				}
				if (instruFun.DeviceUFCheck1)
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN1"].Value = 1;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN1"].Value = 0;
				}
				if (instruFun.DeviceUFCheck2)
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN2"].Value = 1;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN2"].Value = 0;
				}
				if (instruFun.DeviceUFCheck3)
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN3"].Value = 1;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN3"].Value = 0;
				}
				if (instruFun.DeviceUFCheck4)
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN4"].Value = 1;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN4"].Value = 0;
				}
				if (instruFun.DeviceUFCheck5)
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN5"].Value = 1;
				}
				else
				{
					cmdUpdateDevice.Parameters["UFBOOLEAN5"].Value = 0;
				}

				if (instruFun is PrivoTia.PelbeRia)
				{
					UpdateDeviceExtFields(instruFun, connection, transaction);
				}
				else
				{
					ValtaRa.InstrumentFunction instruFunExt = new PrivoTia.PelbeRia();
					instruFunExt.DeviceID = instruFun.DeviceID;
					instruFunExt = GetDeviceData(instruFunExt, connection, transaction);
					UpdateDeviceExtFields(instruFunExt, connection, transaction);
					instruFunExt = null;
				}

				// now run the command
				cmdUpdateDevice.ExecuteNonQuery();

				return true;
			}
			catch (System.Exception)
			{
				return false;
			}

		}
		private void UpdateDeviceExtFields(ValtaRa.InstrumentFunction instruFunExt, IDbConnection connection, IDbTransaction transaction)
		{

			if (instruFunExt is PrivoTia.PelbeRia)
			{
				if (((PrivoTia.PelbeRia)instruFunExt).DeviceActive)
				{
					cmdUpdateDevice.Parameters["ISACTIVE"].Value = 1;
				}
				else
				{
					cmdUpdateDevice.Parameters["ISACTIVE"].Value = 0;
				}
				if (!((PrivoTia.PelbeRia)instruFunExt).DevicePurchDate.Equals(default(DateTime)))
				{
					cmdUpdateDevice.Parameters["PURCHDATE"].Value = ((PrivoTia.PelbeRia)instruFunExt).DevicePurchDate.ToShortDateString();
				}
				else
				{
					cmdUpdateDevice.Parameters["PURCHDATE"].Value = System.DBNull.Value;
				}
				if (!string.IsNullOrEmpty(((PrivoTia.PelbeRia)instruFunExt).DeviceNote))
				{
					cmdUpdateDevice.Parameters["NOTE"].Value = ((PrivoTia.PelbeRia)instruFunExt).DeviceNote;
				}
				else
				{
					cmdUpdateDevice.Parameters["NOTE"].Value = System.DBNull.Value;
				}
				if (!string.IsNullOrEmpty(((PrivoTia.PelbeRia)instruFunExt).DeviceOwner))
				{
					int personCode = DbIOPerson.GetPersonCodeByName(((PrivoTia.PelbeRia)instruFunExt).DeviceOwner, connection, transaction);
					if (personCode == 0)
					{
						cmdUpdateDevice.Parameters["OWNERPERSONCODE"].Value = System.DBNull.Value;
					}
					else
					{
						cmdUpdateDevice.Parameters["OWNERPERSONCODE"].Value = personCode;
					}
				}
				else
				{
					cmdUpdateDevice.Parameters["OWNERPERSONCODE"].Value = System.DBNull.Value;
				}
				if (!string.IsNullOrEmpty(((PrivoTia.PelbeRia)instruFunExt).DeviceOwnerGroup))
				{
					int groupCode = DbIOPerson.GetPersonGroupCode(((PrivoTia.PelbeRia)instruFunExt).DeviceOwnerGroup, connection, transaction);
					if (groupCode == 0)
					{
						cmdUpdateDevice.Parameters["OWNERGROUPCODE"].Value = System.DBNull.Value;
					}
					else
					{
						cmdUpdateDevice.Parameters["OWNERGROUPCODE"].Value = groupCode;
					}
				}
				else
				{
					cmdUpdateDevice.Parameters["OWNERGROUPCODE"].Value = System.DBNull.Value;
				}
			}

		}

	}

}
