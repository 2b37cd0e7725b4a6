/*
 * Maps fixed-layout IPC messages to and from data objects for calibrators, their measurement
 * modules, instruments identified by a BCPIK record, device details and input definitions.
 * Message-reading constructors and Add decode fields from fixed offsets in msg.info through Conv.
 * Implicit Message operators build requests by writing the same kinds of fields back. A
 * 63-character BCPIK text block is shared by several messages: it is read at offset 2 for
 * InstrumentIk and written at offset 1 for GetDeviceData. Clone methods copy strings and nested
 * objects, and both collection classes clone items as they store them.
 */
using System;
using System.IO;
using System.Xml.Serialization;
using ValtaRa;
using IPC;

namespace Conversion
{
	[System.Serializable]
	public class CalibratorInfoDef
	{
		public byte ComPort;
		public CalibInfo Info;
		public string Manufacturer = "";
		public string Model = "";
		public string Sn="";
		public string Version ="";
		public int Options1;
		public int Options2;
		public int FreeMem;
		public int MaxMbrScripts;
		public int ExtOptions;
		public CalibratorCodePages CodePage;
		/// <summary>
		/// Set by the caller, not by Add; the family checks below and the code page registration
		/// read it.
		/// </summary>
		public int CalibId;
		public ModuleCollection Modules;
		public CalibratorInfoDef()
		{
			ComPort = 0;
			// Default query flags, so a query built from a fresh object asks for every kind of
			// information.
			Info = CalibInfo.All;
			Modules= new ModuleCollection();
		}
		public CalibratorInfoDef(byte port) 
		{
			ComPort = port;
			Info = CalibInfo.All;
			Modules= new ModuleCollection();
		}
		public bool IsVelleliaCalibrator
		{
			get
			{
				// 0x989680 is ten million, so the division is 1 for any CalibId from 10000000 to
				// 19999999; one listed id inside that range is still excluded.
				if((CalibId/0x989680)==1 && CalibId!=10050003)
				{
					return true;
				}
				return false;
			}
		}
		public bool IsMC5Family
		{
			get
			{
				// Takes the hundreds above ten million, e.g. CalibId 10050012 gives (50012)/100 =
				// 500 and 10030099 gives 300, so each family covers a block of a hundred ids.
				int type=(CalibId - 10000000)/100;
				switch(type)
				{
					case 500:
						return true;
					case 300:
						return true;
					default:
						return false;
				}
			}
		}
		public bool IsPC106Family
		{
			get
			{
				if (CalibId == 10010600 || CalibId == 10010601 || CalibId == 10010400)
				{
					return true;
				}
				return false;
			}
		}
		/// <summary>
		/// Each reply carries one kind of information, chosen by the byte at index 1, and fills
		/// only the matching field, so a full picture needs one call per reply. ComPort and Info
		/// are overwritten on every call, so they reflect the last reply processed.
		/// </summary>
		public void Add(Message msg)
		{
			// Reply layout: port at index 0, information kind at 1, then either a length byte at 2
			// with text from 3, or binary values from 2.
			ComPort = (byte)msg.info[0];
			Info = (CalibInfo)(byte)msg.info[1];
			switch(Info)
			{
				case CalibInfo.CALIBR_INFO_MANR:
					Manufacturer = Conv.ToString(msg.info,3,(int)msg.info[2]);
					break;
				case CalibInfo.CALIBR_INFO_MODEL:
					Model = Conv.ToString(msg.info,3,(int)msg.info[2]);
					break;
				// A combined manufacturer and model reply changes only ComPort and Info.
				case CalibInfo.CALIBR_INFO_MANR | CalibInfo.CALIBR_INFO_MODEL:
					break;
				case CalibInfo.CALIBR_INFO_SN:
					Sn = Conv.ToString(msg.info,3,(int)msg.info[2]);
					break;
				case CalibInfo.CALIBR_INFO_VER:
					Version = Conv.ToString(msg.info,3,(int)msg.info[2]);
					break;
				case CalibInfo.CALIBR_INFO_OPTIONS:
					Options1 = Conv.ToInt(msg.info,2);
					Options2 = Conv.ToInt(msg.info,6);
					CodePage = (CalibratorCodePages)(byte)msg.info[10];
					// Registers the code page under the CalibId held at this moment, so CalibId
					// must be assigned before the options reply is processed.
					Conv.SetCodePage(CalibId,(int)(byte)CodePage);
					break;
				case CalibInfo.CALIBR_INFO_FREEMEM:
					FreeMem = Conv.ToShort(msg.info,2);
					break;
				case CalibInfo.CALIBR_INFO_MXNBRSCR:
					MaxMbrScripts = Conv.ToShort(msg.info,2);
					break;
				case CalibInfo.CALIBR_INFO_OPTIONS_EXT:
					ExtOptions = Conv.ToInt(msg.info,2);
					break;
			}
		}
		/// <summary>
		/// Builds a calibrator information query holding only the port and the requested
		/// information flags.
		/// </summary>
		public static implicit operator Message(CalibratorInfoDef info)
		{
			Message msg = new Message(MessageId.IPCM_CALINFO_QRY);
			msg.info[0] = (sbyte)(info.ComPort);
			msg.info[1] = (sbyte)(byte)(info.Info);
			return msg;
		}
		public CalibratorInfoDef Clone()
		{
			CalibratorInfoDef result = new CalibratorInfoDef();
			result.ComPort = this.ComPort;
			result.Info = this.Info;
			// Modules is cloned element by element, so the copy shares no module objects with this
			// instance.
			result.Modules = this.Modules.Clone();
			result.Manufacturer = String.Copy(this.Manufacturer);
			result.Model = String.Copy(this.Model);
			result.Sn = String.Copy(this.Sn);
			result.Version = String.Copy(this.Version);
			result.Options1 = this.Options1;
			result.Options2 = this.Options2;
			result.FreeMem = this.FreeMem;
			result.MaxMbrScripts = this.MaxMbrScripts;
			result.ExtOptions = this.ExtOptions;
			result.CodePage = this.CodePage;
			result.CalibId = this.CalibId;
			return result;
		}
	}
	
	[System.Serializable]
	public class BCPIK
	{
		public String PosId="";
		public String DevId="";
		public int ChnlId;
		public int InQty;
		public int IMethod;
		public int TrFun;
		public int OutQty;
		public int OMethod;		
		public BCPIK()
		{
			PosId="";
			DevId="";
			ChnlId=0;
			InQty=0;
			IMethod=0;
			TrFun=0;
			OutQty=0;
			OMethod=0;
		}
		public BCPIK Clone()
		{
			BCPIK bcpik = new BCPIK();
			// A null PosId leaves the copy's default empty string in place.
			if(this.PosId!=null)
				bcpik.PosId=String.Copy(this.PosId);
			bcpik.DevId=String.Copy(this.DevId);
			bcpik.ChnlId=this.ChnlId;
			bcpik.InQty=this.InQty;
			bcpik.IMethod=this.IMethod;
			bcpik.TrFun=this.TrFun;
			bcpik.OutQty=this.OutQty;
			bcpik.OMethod=this.OMethod;
			return bcpik;
		}


		/// <summary>
		/// Reads 63 characters from pos: PosId 25, DevId 25, then ChnlId, InQty and IMethod at 2
		/// each, TrFun at 3, and OutQty and OMethod at 2 each. The ids lose trailing padding.
		/// </summary>
		public BCPIK(Message msg,int pos)
		{
			PosId= Conv.ToString(msg.info,pos+0 , 25);
			PosId=PosId.TrimEnd();
			DevId= Conv.ToString(msg.info,pos+25 , 25);
			DevId=DevId.TrimEnd();
            string st = Conv.ToString(msg.info, pos + 50, 2);
			try
			{			
				// A blank or non-numeric field makes Convert.ToInt32 throw, which the catch turns
				// into 0; this holds for all six numeric fields.
				ChnlId = Convert.ToInt32 (st.TrimStart());
			}
			catch
			{
				ChnlId = 0;
			}
			st = Conv.ToString(msg.info, pos + 52, 2);
			try
			{			
				InQty = Convert.ToInt32(st.TrimStart());
			}
			catch
			{
				InQty = 0;
			}
			st = Conv.ToString(msg.info, pos + 54, 2);
			try
			{			
				IMethod = Convert.ToInt32(st.TrimStart());
			}
			catch
			{
				IMethod = 0;
			}
			st = Conv.ToString(msg.info, pos + 56, 3);
			try
			{			
				TrFun = Convert.ToInt32(st.TrimStart());
			}
			catch
			{
				TrFun = 0;
			}
			st = Conv.ToString(msg.info, pos + 59, 2);
			try
			{			
				OutQty = Convert.ToInt32(st.TrimStart());
			}
			catch
			{
				OutQty = 0;
			}
			st = Conv.ToString(msg.info, pos + 61, 2);
			try
			{			
				OMethod = Convert.ToInt32(st.TrimStart());
			}
			catch
			{
				OMethod = 0;
			}		
		}
		public void SetBcpik(Message msg, int pos)
		{
			string st;
			int i;
			// Blanks all 63 characters first, so any part SetString does not write is left as
			// spaces.
			for(i=0;i<(25+25+2+2+2+3+2+2);i++)
			{
				msg.info[pos + i]=0x20;
			}
			Conv.SetString(msg.info,pos+0,25,PosId);
			Conv.SetString(msg.info,pos+25,25,DevId);
			st = ChnlId.ToString();
			// Numbers are right-aligned in their fields, e.g. ChnlId 7 becomes " 7"; the
			// constructor's TrimStart reverses this.
			Conv.SetString(msg.info,pos+50,2,st.PadLeft(2));
			st = InQty.ToString();
			Conv.SetString(msg.info,pos+52,2,st.PadLeft(2));
			st = IMethod.ToString();
			Conv.SetString(msg.info,pos+54,2,st.PadLeft(2));
			st = TrFun.ToString();
			Conv.SetString(msg.info,pos+56,3,st.PadLeft(3));
			st = OutQty.ToString();
			Conv.SetString(msg.info,pos+59,2,st.PadLeft(2));
			st = OMethod.ToString();
			Conv.SetString(msg.info,pos+61,2,st.PadLeft(2));
		}
        /// <summary>
        /// Produces XML of the public fields via XmlSerializer, suitable for DeserializeBCPIK.
        /// </summary>
        public String SerializeBCPIK()
        {
            TextWriter writer = new StringWriter();
            XmlSerializer mySerializer = new XmlSerializer(typeof(Conversion.BCPIK));
            mySerializer.Serialize(writer, this);
            return writer.ToString();
        }
        /// <summary>
        /// Ignores the instance it is called on and returns a new BCPIK parsed from the XML.
        /// </summary>
        public BCPIK DeserializeBCPIK(String bcpikXML)
        {
            XmlSerializer mySerializer = new XmlSerializer(typeof(Conversion.BCPIK));
            TextReader writer = new StringReader(bcpikXML);
            return (Conversion.BCPIK)mySerializer.Deserialize(writer);
        }

        /// <summary>
        /// Two records are equal when all eight fields match; strings are compared by value.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj is BCPIK)
            {
                if (((BCPIK)obj).PosId != PosId) return false;
                if (((BCPIK)obj).DevId != DevId) return false;
                if (((BCPIK)obj).ChnlId != ChnlId) return false;
                if (((BCPIK)obj).InQty != InQty) return false;
                if (((BCPIK)obj).IMethod != IMethod) return false;
                if (((BCPIK)obj).TrFun != TrFun) return false;
                if (((BCPIK)obj).OutQty != OutQty) return false;
                if (((BCPIK)obj).OMethod != OMethod) return false;
                else return true;
            }
            else return false;

        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

    }
	
	/// <summary>
	/// Pairs a BCPIK with the port and the result type flags reported for that instrument.
	/// </summary>
	public class InstrumentIk
	{
		public Byte ComPort; 
		public DataTypeDef DataType;
	    public BCPIK BcpIk;
		public bool AsFound
		{
			get
			{
				// DataType is a flag set; AsFound and AsLeft test individual bits, so both can be
				// true at once.
				return ((DataType & DataTypeDef.AsFound) == DataTypeDef.AsFound);

			}
		}
		public bool AsLeft
		{
			get
			{
				return ((DataType & DataTypeDef.AsLeft) == DataTypeDef.AsLeft);

			}
		}
		public bool HasResults
		{
			get
			{
				return (AsFound || AsLeft);

			}
		}
		public InstrumentIk Clone()
		{
			// Needs a non-null BcpIk, which is cloned so the copy is independent.
			InstrumentIk ik = new InstrumentIk(BcpIk.Clone());
			ik.ComPort = this.ComPort;
			ik.DataType = this.DataType;			
			return ik;
		}
		public InstrumentIk(Message msg)
		{
			// Message layout: port at index 0, data type at 1, BCPIK text from 2.
			BcpIk = new BCPIK(msg,2);				
			ComPort = (byte)msg.info[0];
			DataType = (DataTypeDef)(byte)msg.info[1];
		}
		/// <summary>
		/// Keeps a reference to the given record rather than a copy and marks the type as Control;
		/// ComPort stays 0.
		/// </summary>
		public InstrumentIk(BCPIK ik)
		{
			BcpIk = ik;
			DataType = DataTypeDef.Control;	
		}
		/// <summary>
		/// Converting an instrument to a message yields a delete request for that instrument on its
		/// port.
		/// </summary>
		public static implicit operator Message(InstrumentIk list)
		{
			Message msg = new Message(MessageId.IPCM_DELETE);
			msg.info[0] = (sbyte)(list.ComPort);
			msg.info[1] = (sbyte)(byte)(list.DataType);
			list.BcpIk.SetBcpik(msg,2);
			return msg;
		}
		/// <summary>
		/// Display text: "PosId / DevId" when both are present, otherwise whichever one is
		/// non-empty, e.g. PosId "A1" with empty DevId gives "A1".
		/// </summary>
		public static implicit operator string(InstrumentIk ik)
		{
			if(ik.BcpIk.PosId == null || ik.BcpIk.PosId.Length<1)
				return ik.BcpIk.DevId;
			if(ik.BcpIk.DevId == null || ik.BcpIk.DevId.Length<1)
				return ik.BcpIk.PosId;
			return ik.BcpIk.PosId +" / "+ik.BcpIk.DevId;			
		}
		/// <summary>
		/// Null input or a missing BCPIK gives an Instrument with every text field empty rather
		/// than an exception.
		/// </summary>
		public static explicit operator Instrument(InstrumentIk ik)
		{
			Instrument instr = new Instrument();
			if(ik==null || ik.BcpIk == null)
			{
				instr.PositionID = "";
				instr.DeviceID = "";
				instr.Name = "";
				instr.DeviceSerialNumber="";
				return instr;
			}

			if(ik.BcpIk.PosId!=null)
				instr.PositionID = string.Copy(ik.BcpIk.PosId);
			else
				instr.PositionID = "";
			if(ik.BcpIk.DevId!=null)
				instr.DeviceID = string.Copy(ik.BcpIk.DevId);
			else
				instr.DeviceID = "";
			instr.Name = "";
			instr.DeviceSerialNumber="";
			return instr;
		}
	}
	/// <summary>
	/// ArrayList that stores clones. Only calls typed as InstrumentIk reach these overloads;
	/// ArrayList.Add(object) stores the item itself.
	/// </summary>
	public class InstrumentIkCollection : System.Collections.ArrayList
	{
		public void Add(InstrumentIk item)
		{
			base.Add(item.Clone());
		}
		public void Insert(int index,InstrumentIk item)
		{
			base.Insert(index,item.Clone());
		}
		public void Delete(int index)
		{
			this.RemoveAt(index);
		}
		public InstrumentIk this[int index]
		{
			get
			{
				// Returns the stored object itself, so edits through it change the collection's
				// item.
				return (InstrumentIk)(base[index]);
			}
			set
			{
				base[index]=value.Clone();
			}
		}
		/// <summary>
		/// Yields each item's PosId in collection order.
		/// </summary>
		public static implicit operator string[](InstrumentIkCollection coll)
		{
			string[] result = new string[coll.Count];
			for(int i=0;i<result.Length;i++)
			{
				result[i] = coll[i].BcpIk.PosId;
			}
			return result;
		}
		public InstrumentIkCollection()
		{
			Clear();
		}
		public InstrumentIkCollection Clone()
		{
			InstrumentIkCollection result = new InstrumentIkCollection();
			for(int i=0;i<this.Count;i++)
			{
				// Add clones again, so the result holds its own copies of every item.
				result.Add(this[i]);
			}
			return result;
		}
	}
	[System.Serializable]
	public class MeasModuleDef
	{
		public Byte ComPort;
		public String Sn="";
		public String Type="";
		public String LastCalibDate="";
		public Int16 CalibInterval;
		public float LowB;
		public float HighB;
		public float BasicError;
		public float RelativeError;
		public MeasModuleDef(Message msg)
		{
			// Layout: port 0, Sn at 1 (10 chars), Type at 11 (16), calibration date at 27 (8),
			// interval short at 35, then four floats at 37, 41, 45 and 49.
			ComPort = (byte)msg.info[0];
			Sn = Conv.ToString(msg.info,1,10);
			Type = Conv.ToString(msg.info,11,16);
			LastCalibDate = Conv.ToString(msg.info,27,8);
			CalibInterval = Conv.ToShort(msg.info,35);
			LowB = Conv.ToFloat(msg.info,37);
			HighB = Conv.ToFloat(msg.info,41);
			BasicError = Conv.ToFloat(msg.info,45);
			RelativeError = Conv.ToFloat(msg.info,49);
		}
		public float Range
		{
			get
			{
				// Span of the module's bounds, e.g. LowB -1 and HighB 20 give 21.
				return (HighB-LowB);
			}
		}
		public MeasModuleDef()
		{}
		public MeasModuleDef Clone()
		{
			MeasModuleDef result = new MeasModuleDef();
			result.ComPort = this.ComPort;
			result.Sn = String.Copy(this.Sn);
			result.Type = String.Copy(this.Type);
			result.LastCalibDate = String.Copy(this.LastCalibDate);
			result.CalibInterval = this.CalibInterval;
			result.LowB = this.LowB;
			result.HighB = this.HighB;
			result.BasicError = this.BasicError;
			result.RelativeError = this.RelativeError;
			return result;
		}
	}
	[System.Serializable]
	public class ModuleCollection
	{
		System.Collections.ArrayList list;
		public void Add(MeasModuleDef item)
		{
			list.Add(item.Clone());
		}
		public void Insert(int index,MeasModuleDef item)
		{
			list.Insert(index,item.Clone());
		}
		public void Delete(int index)
		{
			list.RemoveAt(index);
		}
		public void Clear()
		{
			list.Clear();
		}
		public int Count
		{
			get
			{
				return list.Count;
			}
		}
		public MeasModuleDef this[int index]
		{
			get
			{
				return (MeasModuleDef)list[index];
			}
			set
			{
				list[index]=value.Clone();
			}
		}
		public ModuleCollection()
		{
			list = new System.Collections.ArrayList();
			list.Clear();
		}
		public ModuleCollection Clone()
		{
			ModuleCollection result= new ModuleCollection();
			for(int i=0;i<this.Count;i++)
			{
				result.Add(this[i]);
			}
			return result;
		}
		/// <summary>
		/// Yields each module's Type in order.
		/// </summary>
		public static implicit operator string[](ModuleCollection coll)
		{
			string[] result = new string[coll.Count];
			for(int i=0;i<result.Length;i++)
			{
				result[i] = coll[i].Type;
			}
			return result;
		}
	}
	/// <summary>
	/// Holds a date as yyyyMMdd text and a time as hhmm text, as carried in the message, and
	/// converts them to DateTime.
	/// </summary>
	public class TimeDateDef
	{		
		public Byte ComPort;
		public String Date="";
		public String Time="";		
		/// <summary>
		/// Strings under six characters give year 1900 at once. A six- or seven-character value has
		/// no full day part, so Substring throws and day becomes 1. Any year, month and day that
		/// DateTime rejects also falls back to the 1900 date.
		/// </summary>
		public static DateTime DateHelp(String date)
		{
			string year;
			string month;
			string day;
			if(date == null || date.Length < 6)
				return new DateTime(1900,1,1);
			try
			{
				year = date.Substring(0,4);
			}
			catch
			{
				year="1900";
			}
			try			
			{
				month = date.Substring(4,2);
			}
			catch
			{
				month="1";
			}
			try
			{
				day = date.Substring(6,2);
			}
			catch
			{
				day="1";
			}
			DateTime result;
			try
			{
				result = new DateTime(Convert.ToInt32(year),Convert.ToInt32(month),Convert.ToInt32(day));
			}
			catch
			{
				result = new DateTime(1900,1,1);
			}
			// The fallback year 1900 passes this check; only a parsed year below 1900 or more than
			// 50 years ahead raises HandledException.
			if(result.Year<1900 || result.Year> (DateTime.Now.Year+50))
			{
				throw new HandledException(ErrorId.ERROR_DATETIME);
			}
			return result;
		}
		/// <summary>
		/// Writes yyyyMMdd with zero-padded month and day, e.g. month 3 becomes "03". A year that
		/// is not four digits long is written as 2003.
		/// </summary>
		public static string DateHelp(DateTime date)
		{	
			string year=date.Year.ToString();
			string month=date.Month.ToString();
			string day=date.Day.ToString();			
			if(year.Length!=4)
				year="2003";
			if(month.Length<2)
				month="0"+month;
			if(day.Length<2)
				day="0"+day;
			return year+month+day;
		}	
		/// <summary>
		/// Reads hhmm. Text shorter than four characters keeps 12:00, and digits that fail to parse
		/// also give 12:00.
		/// </summary>
		public static TimeSpan TimeHelp(String time)
		{
			string hour="12";
			string minute="0";
			if(time.Length>=4)
			{
				try
				{
					hour = time.Substring(0,2);
				}
				catch{}
				try
				{
					minute = time.Substring(2,2);
				}
				catch{}
			}
			try
			{
				return new TimeSpan(Convert.ToInt32(hour),Convert.ToInt32(minute),0);
			}
			catch
			{
				return new TimeSpan(12,0,0);
			}
		}
		public static implicit operator DateTime(TimeDateDef timedate)
		{
			try
			{
				// Date plus time of day; DateHelp throwing for an out-of-range year is caught here
				// and turned into the 1900 date.
				return TimeDateDef.DateHelp(timedate.Date)+TimeDateDef.TimeHelp(timedate.Time);
			}
			catch
			{
				return new DateTime(1900,1,1);
			}
		}
		public TimeDateDef(String date,String time)
		{
			Date=date;
			Time=time;
		}
		public TimeDateDef(Message msg)
		{		
			// Layout: port 0, date text at 1 (8 chars), time text at 9 (4 chars).
			ComPort = (byte)msg.info[0];
			Date = Conv.ToString(msg.info,1,8);
			Time = Conv.ToString(msg.info,9,4);
		}
		public TimeDateDef Clone()
		{
			TimeDateDef result = new TimeDateDef(String.Copy(this.Date),String.Copy(this.Time));
			result.ComPort = this.ComPort;			
			return result;
		}
	}
	
	/// <summary>
	/// Request to upload one device's data, identified by its BCPIK, from the calibrator on a port.
	/// </summary>
	public class GetDeviceData
	{
		public Byte ComPort;
		public BCPIK BcpIk;
		public GetDeviceData(byte port,BCPIK bcpik)
		{
			ComPort = port;
			// Clones the record, so later edits to the caller's BCPIK do not change this request.
			BcpIk = bcpik.Clone();
		}
		public static implicit operator Message(GetDeviceData info)
		{

			Message msg = new Message(MessageId.IPCM_DUT_UPLD);
			msg.info[0] = (sbyte)(info.ComPort);
			// The BCPIK block starts at index 1 here, directly after the port byte.
			info.BcpIk.SetBcpik(msg,1);
			return msg;
		}
	}
	[Serializable]
	public class DeviceDataDef
	{
		internal bool HasResults = false;	
		public BCPIK BcpIk;
		public DeviceInfo Info;
		public PositionName Name;
		public InputDef Input;
		public OutputDef Output;
		public TestPointsDef TestPoint;
		public ProcedureDef Procedure;
		public StrategyDef Strategy;
		/// <summary>
		/// volatile so that a write from one thread is seen by reads on other threads.
		/// </summary>
		internal volatile bool UploadInProgress = false;
		
		
		/// <summary>
		/// Drops the uploaded parts but keeps BcpIk and HasResults.
		/// </summary>
		internal void Clear()
		{
			Info = null;
			Name = null;
			Input = null;
			Output = null;
			TestPoint = null;
			Procedure = null;
			Strategy = null;
			UploadInProgress = false;
		}
        public bool IsSwitch
        {
          get
          {
            // True when bit 6 or bit 7 of TrFun is set, e.g. TrFun 64 gives true and 3 gives
            // false.
            return ((BcpIk.TrFun & 0xC0)!=0);
          }
        }
		public DeviceDataDef Clone()
		{
			// Null parts stay null in the copy. UploadInProgress is not copied, so the copy starts
			// with it false.
			DeviceDataDef result = new DeviceDataDef();
			result.HasResults = this.HasResults;	
			if(this.BcpIk != null)
				result.BcpIk = this.BcpIk.Clone();
			if(this.Info != null)
				result.Info = this.Info.Clone();
			if(this.Name != null)
				result.Name = this.Name.Clone();
			if(this.Input != null)
				result.Input = this.Input.Clone();
			if(this.Output != null)
				result.Output = this.Output.Clone();
			if(this.TestPoint != null)
				result.TestPoint = this.TestPoint.Clone();
			if(this.Procedure != null)
				result.Procedure = this.Procedure.Clone();
			if(this.Strategy != null)
				result.Strategy = this.Strategy.Clone();
			return result;
		}
		public DeviceDataDef()
		{		
			UploadInProgress = false;
		}
	}	
	[Serializable]
	public class DeviceInfo
	{
		public Byte ComPort;
		public String Manufacturer="";
		public String Model="";
		public String Sn="";
        public float hartDamping;
        public byte hartPollingAddr;


		public DeviceInfo(Message msg)
		{		
			// Layout: port 0, manufacturer at 1 (50 chars), model at 51 (20), serial at 71 (50),
			// damping float at 121, polling address byte at 125.
			ComPort = (byte)msg.info[0];
			Manufacturer = Conv.ToString(msg.info,1,50);
			Model = Conv.ToString(msg.info,51,20);
			Sn = Conv.ToString(msg.info,71,50);
            hartDamping = Conv.ToFloat(msg.info, 121);
            hartPollingAddr = (byte)msg.info[125];

        }
		public DeviceInfo()
		{
			ComPort = 0;
			Manufacturer = "";
			Model = "";
			Sn = "";
            hartDamping = 0;
            hartPollingAddr = 0;

        }
		public DeviceInfo Clone()
		{
			DeviceInfo  cdata = new DeviceInfo(); 
			cdata.ComPort = this.ComPort;
			cdata.Manufacturer = String.Copy(this.Manufacturer);
			cdata.Model = String.Copy(this.Model);
			cdata.Sn = String.Copy(this.Sn);
            cdata.hartDamping = this.hartDamping;
            cdata.hartPollingAddr = this.hartPollingAddr;
            return cdata;
		}
	}		
	[Serializable]
	public class PositionName
	{
		public Byte ComPort;
		public String Text="";
		public PositionName(Message msg)
		{		
			ComPort = (byte)msg.info[0];
			// Byte 1 holds the text length and the text starts at byte 2.
			Text = Conv.ToString(msg.info,2,(int)msg.info[1]);
			
		}
		public PositionName()
		{
			ComPort = 0;
			Text = "";

		}
		public PositionName(string name)
		{
			ComPort = 0;
			if (name != null)
				Text = string.Copy(name);
			else
				Text = "";

		}

		public static implicit operator Message(PositionName name)
		{
			Message msg = new Message(MessageId.IPCM_POSITION_NAME);
			msg.info[0] = (sbyte)(name.ComPort);
			// Caps the length at 50 characters so the length byte and the written text stay within
			// the field the constructor reads back.
			if(name.Text.Length>50)
				msg.info[1]=50;
			else
				msg.info[1] = (sbyte)(name.Text.Length);
			Conv.SetString(msg.info,2,(int)msg.info[1],name.Text);
			return msg;
		}
		public PositionName Clone()
		{
			PositionName  name = new PositionName(); 
			name.ComPort = this.ComPort;
			name.Text = String.Copy(this.Text);
			return name;
		}
	}
	[Serializable]
	public struct InOutUnit
	{
		public byte MuCode;
		public byte StdUnit;
		public float Constant;
		public float Factor;
		public String Symbol;
		/// <summary>
		/// Struct assignment already copies the numbers; Symbol is copied separately, and null
		/// stays null.
		/// </summary>
		public InOutUnit Clone()
		{
			InOutUnit unit = new InOutUnit();
			unit.MuCode = this.MuCode;
			unit.StdUnit = this.StdUnit;
			unit.Constant = this.Constant;
			unit.Factor = this.Factor;
			unit.Symbol = (this.Symbol == null) ? null : String.Copy(this.Symbol);
			return unit;
		}
	}
	[Serializable]
	public class InputDef
	{
		public Byte ComPort;
		public Byte qType;
		public Byte qTcat;
		public float LowB;
		public float HighB;
		public InOutUnit Unit;
		public String mmType="";
		public String mmSn="";
		public String LastCalibDate="";
		public float TempModule;
		public String mmType2="";
		public String mmSn2="";
		public String LastCalibDate2="";
		public float TempModule2;
		public Byte Wires;
		public Byte tScale;
		public String tsDesc="";
		public InputDef(Message msg)
		{		
			ComPort = (byte)msg.info[0];
			qType = (byte)msg.info[1];
			qTcat = (byte)msg.info[2];
			LowB = Conv.ToFloat(msg.info,3);
			HighB = Conv.ToFloat(msg.info,7);
			// Unit is a struct field, so assigning its members updates the stored value in place.
			Unit.MuCode = (byte)msg.info[11];
			Unit.StdUnit = (byte)msg.info[12];
			Unit.Constant = Conv.ToFloat(msg.info,13); 
			Unit.Factor = Conv.ToFloat(msg.info,17);
			Unit.Symbol = Conv.ToString(msg.info,21,10);						
			mmType = Conv.ToString(msg.info,31,16);
			mmSn = Conv.ToString(msg.info,47,10);
			LastCalibDate= Conv.ToString(msg.info,57,8);
			TempModule = Conv.ToFloat(msg.info,65);
			mmType2 = Conv.ToString(msg.info,69,16);
			mmSn2 = Conv.ToString(msg.info,85,10);
			LastCalibDate2= Conv.ToString(msg.info,95,8);
			TempModule2 = Conv.ToFloat(msg.info,103);
			// Bytes 107 and 108 are single-byte values; tsDesc takes the 16 characters from 109.
			Wires = (byte)msg.info[107];
			tScale = (byte)msg.info[108];
			tsDesc = Conv.ToString(msg.info,109,16);
		}

		public InputDef Clone()
		{
			InputDef input = new InputDef();
			input.ComPort = this.ComPort;
			input.qType = this.qType;
			input.qTcat = this.qTcat;
			input.LowB = this.LowB;
			input.HighB = this.HighB;
			input.Unit = this.Unit.Clone();
			input.mmType = String.Copy(this.mmType);
			input.mmSn = String.Copy(this.mmSn);
			input.LastCalibDate = String.Copy(this.LastCalibDate);
			input.TempModule = this.TempModule;
			input.mmType2 = String.Copy(this.mmType2);
			input.mmSn2 = String.Copy(this.mmSn2);
			input.LastCalibDate2 = String.Copy(this.LastCalibDate2);
			input.TempModule2 = this.TempModule2;
			input.Wires = this.Wires;
			input.tScale = this.tScale;
			input.tsDesc = String.Copy(this.tsDesc);
			return input;
		}
		public InputDef()
		{		
		}
		public static implicit operator Message(InputDef input)
		{
			Message msg = new Message(MessageId.IPCM_QDEF_INPUT);
			msg.info[0] = (sbyte)(input.ComPort);
			msg.info[1] = (sbyte)(input.qType);
			msg.info[2] = (sbyte)(input.qTcat);
			Conv.SetFloat(msg.info,3,input.LowB);
			Conv.SetFloat(msg.info,7,input.HighB);
			msg.info[11]=(sbyte)input.Unit.MuCode;
			msg.info[12]=(sbyte)input.Unit.StdUnit;
			Conv.SetFloat(msg.info,13,input.Unit.Constant);
			Conv.SetFloat(msg.info,17,input.Unit.Factor);
			Conv.SetString(msg.info,21,10,input.Unit.Symbol);
			Conv.SetString(msg.info,31,16,input.mmType);
			Conv.SetString(msg.info,47,10,input.mmSn);
			Conv.SetString(msg.info,57,8,input.LastCalibDate);
			Conv.SetFloat(msg.info,65,input.TempModule);
			Conv.SetString(msg.info,69,16,input.mmType2);
			Conv.SetString(msg.info,85,10,input.mmSn2);
			Conv.SetString(msg.info,95,8,input.LastCalibDate2);
			Conv.SetFloat(msg.info,103,input.TempModule2);
			msg.info[107] = (sbyte)input.Wires;
			msg.info[108] = (sbyte)input.tScale;
			Conv.SetString(msg.info,109,16,input.tsDesc);
			return msg;
		}
	}
}
