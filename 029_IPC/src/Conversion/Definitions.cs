/*
 * Holds the data that describes one instrument to be calibrated, plus the calibration results read
 * back for it, and maps each piece to and from the fixed byte layout of an IPC.Message. Each
 * definition class reads its fields from msg.info at set offsets in a constructor that takes a
 * message. Where it has one, its implicit conversion to IPC.Message writes those fields back at
 * the same offsets. InstrumentDef.Send first copies its ComPort into every part it owns, then
 * sends the header and the parts in a fixed order. Clone methods build deep copies, and the
 * collections clone items on Add and on indexer set. As a result, stored items are never the
 * objects the caller passed in.
 */
using System;
using System.Collections;

namespace Conversion
{
    /// <summary>
    /// Safe data structure to store the instrument information needed to calibrate it
    /// </summary>
    [Serializable] public class InstrumentDef
    {
        /// <summary>
        /// Port number that Send copies into every part before sending, so each message carries it
        /// in info[0].
        /// </summary>
        internal byte ComPort;
        public BCPIK BcpIk;
        public PositionName Name;
        public string DutSn = "";
        public string BeforeCalNote = "";
        public string AdjustmentNote ="";
        public string AfterCalNote = "";
        public InputDef Input;
        public OutputDef Output;
        public ProcedureDef Procedure;
        public StrategyDef Strategy;
        public TestPointsDef TestPoints;

        /// <summary>
        /// Count of instruments still to come after this one. Send sets it, and the conversion to
        /// IPC.Message writes it as a short at offset 64.
        /// </summary>
        public int RemainingInstrumentCountToBeSended;

        public InstrumentDef(){}
        /// <summary>
        /// Clones the given BCPIK, so later changes to the caller's object do not reach this
        /// definition. All parts start null and all texts start empty until the caller fills them
        /// in.
        /// </summary>
        public InstrumentDef(BCPIK bcpik)
        {
            ComPort = 0;
            RemainingInstrumentCountToBeSended = 0;
            BcpIk = bcpik.Clone();
            Name = null;
            DutSn = "";
            BeforeCalNote = "";
            AdjustmentNote = "";
            AfterCalNote = "";
            Input = null;
            Output = null;
            Procedure = null;
            Strategy = null;
            TestPoints = null;
        }

        /// <summary>
        /// Converts struct to an IPC Message that is sendable
        /// </summary>
        /// <param name="inst">Safe struct to convert</param>
        /// <returns>IPC message to be sent</returns>
        public static implicit operator IPC.Message(InstrumentDef inst)
        {
            // Header message for a batch download. Port goes in info[0], the BCPIK block is
            // written from offset 1, and the remaining count is written at offset 64. The count is
            // cast to short, so values beyond the short range wrap.
            IPC.Message msg =  new IPC.Message(IPC.MessageId.IPCM_BATCH_DWNLD);
            msg.info[0] = (sbyte)inst.ComPort;
            inst.BcpIk.SetBcpik(msg,1);
            Conv.SetShort(msg.info,64,(short)inst.RemainingInstrumentCountToBeSended);
            return msg;
        }

        /// <summary>
        /// Sends one instrument as a sequence of messages: header, name, serial number, the three
        /// notes, input, output, procedure, strategy. The ComPort copies come first because each
        /// part writes its own ComPort into info[0] when it is converted.
        /// </summary>
        internal void Send(ref IPC.InterProcessProtocol ipc, int RemainingInstrumentCount)
        {  
            RemainingInstrumentCountToBeSended = RemainingInstrumentCount;
            if(Name != null)
            {
                Name.ComPort = ComPort;
            }
            if(Input != null)
            {
                Input.ComPort = ComPort;
            }
            if(Output != null)
            {
                Output.ComPort = ComPort;
            }
            if(Procedure != null)
            {
                Procedure.ComPort = ComPort;
            }
            if(Strategy != null)
            {
                Strategy.ComPort = ComPort;
            }
            if(TestPoints != null)
            {
                TestPoints.ComPort = ComPort;
            }
            // The header goes out first, built by the implicit conversion from this object.
            ipc.Send(this);
            if(Name != null)
            {
                ipc.Send(Name);
            }
            // The serial number message is sent only when DutSn is not empty.
            if(DutSn.Length > 0)
            {
                ipc.Send(GetSn());
            }
            // Each note goes through SendNote, which returns at once for an empty string. With the
            // default values of "", no note messages are sent.
            if(BeforeCalNote != null)
            {
                SendNote(ref ipc, IPC.MessageId.IPCM_BEFORE_CAL_NOTE, BeforeCalNote);
            }
            if (AdjustmentNote != null)
            {
                SendNote(ref ipc, IPC.MessageId.IPCM_ADJUSTMENT_NOTE, AdjustmentNote);
            }
            if(AfterCalNote != null)
            {
                SendNote(ref ipc, IPC.MessageId.IPCM_AFTER_CAL_NOTE, AfterCalNote);
            }
            ipc.Send(Input);
            ipc.Send(Output);
            ipc.Send(Procedure);
            ipc.Send(Strategy);
        }

        /// <summary>
        /// Deep copy. Strings are duplicated with string.Copy, and each non-null part is copied
        /// with its own Clone. Parts that are null stay null in the copy.
        /// </summary>
        public InstrumentDef Clone()
        {
            InstrumentDef ret = new InstrumentDef();
            ret.ComPort = ComPort;
            ret.RemainingInstrumentCountToBeSended = RemainingInstrumentCountToBeSended;
            ret.DutSn = string.Copy(DutSn);
            ret.BeforeCalNote = string.Copy(BeforeCalNote);
            ret.AdjustmentNote = string.Copy(AdjustmentNote);
            ret.AfterCalNote = string.Copy(AfterCalNote);
            if(BcpIk != null)
            {
                ret.BcpIk = BcpIk.Clone();
            }
            if(Name != null)
            {
                ret.Name = Name.Clone();
            }
            if(Input != null)
            {
                ret.Input = Input.Clone();
            }
            if(Output != null)
            {
                ret.Output = Output.Clone();
            }
            if(Procedure != null)
            {
                ret.Procedure = Procedure.Clone();
            }
            if(Strategy != null)
            {
                ret.Strategy = Strategy.Clone();
            }
            if(TestPoints != null)
            {
                ret.TestPoints = TestPoints.Clone();
            }
            return ret;
        }

        /// <summary>
        /// Builds the serial number message. Port goes in info[0], the character count in info[1],
        /// and the text from offset 2, capped at 50 characters. For example, a 60-character serial
        /// stores 50 in info[1], and only the first 50 characters are written.
        /// </summary>
        private IPC.Message GetSn()
        {
            // si el número de serie es mayor a 50 caracteres entonces asignar 50
            IPC.Message m = new IPC.Message(IPC.MessageId.IPCM_DUT_SN);
            m.info[0] = (sbyte)ComPort;
            if(DutSn.Length > 50)
            {
                m.info[1] = 50;
            }
            else
            {
                m.info[1] = (sbyte)DutSn.Length;
            }
            Conv.SetString(m.info,2,m.info[1],DutSn);
            return m;
        }

        /// <summary>
        /// Splits a note into pieces of at most 126 characters and sends one message per piece,
        /// each with the port in info[0] and the piece length in info[1]. For example, a
        /// 300-character note gives pieces of 126, 126 and 48. A note of length 0 sends nothing.
        /// </summary>
        private void SendNote(ref IPC.InterProcessProtocol ipc, IPC.MessageId id, string note)
        {
            if(note.Length < 1)
                return;
            string aux;
            int pos = 0;
            while(pos < note.Length)
            {
                int bqty = 126;
                if(bqty > note.Length-pos)
                {
                    bqty = note.Length-pos;
                }
                aux = note.Substring(pos,bqty);
                pos += bqty;
                IPC.Message m = new IPC.Message(id);
                m.info[0] = (sbyte)ComPort;
                m.info[1] = (sbyte)bqty;
                // The text field is always written with a width of 126 from offset 2. The actual
                // piece length is given separately in info[1].
                Conv.SetString(m.info,2,126,aux);
                ipc.Send(m);
            }
        }
    }   

    /// <summary>
    /// Safe data structure to store the output definition
    /// </summary>
    [Serializable] public class OutputDef
    {
        /// <summary>
        /// Port number carried in info[0] of the output message. InstrumentDef.Send overwrites it
        /// before sending.
        /// </summary>
        public byte ComPort;

        public byte qType; //formula de salida a usar para extraer q
        public byte qTcat; //magnitud de temperatura a obtener

        /// <summary>
        /// Output layout used when the instrument is a switch: four floats at offsets 3, 7, 11 and
        /// 15, and the test count byte at 19.
        /// </summary>
        [Serializable] public class SwitchDef
        {
            public float scanLowLimit;  // Scanning Low Limit
            public float scanHighLimit; // Scanning High Limit
            public float pointActuating;
            public float pointDeactuating;
            public byte TestsNbr;
        }

        /// <summary>
        /// Output layout used when the instrument is not a switch. It covers offsets 3 to 125 and
        /// holds band limits, unit data, details for two meters, wire count, temperature scale and
        /// output method.
        /// </summary>
        [Serializable] public class NormalDef
        {
            public float LowB; //filtro pasabajo de temperatura anterior a usar
            public float HighB; //filtro pasaalto de temperatura anterior a usar
            public InOutUnit Unit; //unidad en la que medira temperatura
            public string mmType = ""; //tipo de medidor utilizado para el output
            public string mmSn = ""; //numero de serie del medidor utilizado para el output
            public string LastCalibDate = ""; //fecha de la ultima calibracion hecha al medidor
            public float TempModule; //temperatura de corrimiento del cero
            public string mmType2 = ""; //tipo de medidor utilizado para el output
            public string mmSn2 = ""; //numero de serie del medidor utilizado para el output
            public string LastCalibDate2 = ""; //fecha de la ultima calibracion hecha al medidor
            public float TempModule2; //temperatura de corrimiento del cero

            public byte Wires;

            public byte tScale; // byte that desctibe the Temperature Scale (0 = IPTS-68, 1 = ITS-90) 
            public string tsDesc = ""; // 16 char string with the model number or other description of the temperature scale

            public byte out_method; // 0->external device method / 1->internal switch matrix method
        };

        /// <summary>
        /// Only one of Switch and Normal is set. The conversion and Clone pick the layout by
        /// checking whether Switch is non-null.
        /// </summary>
        public SwitchDef Switch = null;
        public NormalDef Normal = null;
        /// <summary>
        /// The caller must say which layout the message holds. The same offsets from 3 on mean
        /// different fields in the switch layout and in the normal layout.
        /// </summary>
        public OutputDef(IPC.Message msg, bool is_switch)
        {
            ComPort = (byte)msg.info[0];

            qType = (byte)msg.info[1];
            qTcat = (byte)msg.info[2];
            
            if(is_switch)
            {
                Switch = new SwitchDef();
                Switch.scanLowLimit = Conv.ToFloat(msg.info,3);
                Switch.scanHighLimit = Conv.ToFloat(msg.info,7);
                Switch.pointActuating = Conv.ToFloat(msg.info,11);
                Switch.pointDeactuating = Conv.ToFloat(msg.info,15);
                Switch.TestsNbr = (byte)msg.info[19];
            }
            else
            {
                Normal = new NormalDef();
                Normal.LowB = Conv.ToFloat(msg.info,3);
                Normal.HighB = Conv.ToFloat(msg.info,7);
                
                // The unit block covers offsets 11 to 30: two bytes, two floats at 13 and 17, and
                // a 10-character symbol at 21.
                Normal.Unit.MuCode = (byte)msg.info[11];
                Normal.Unit.StdUnit = (byte)msg.info[12];
                Normal.Unit.Constant = Conv.ToFloat(msg.info,13);
                Normal.Unit.Factor = Conv.ToFloat(msg.info,17);
                Normal.Unit.Symbol = Conv.ToString(msg.info,21,10);
                
                // First meter block: type (16 characters at 31), serial (10 at 47), calibration
                // date (8 at 57), and a float at 65. The second meter block repeats this shape
                // from offset 69.
                Normal.mmType = Conv.ToString(msg.info,31,16);
                Normal.mmSn = Conv.ToString(msg.info,47,10);
                Normal.LastCalibDate = Conv.ToString(msg.info,57,8);
                Normal.TempModule = Conv.ToFloat(msg.info,65);

                Normal.mmType2 = Conv.ToString(msg.info,69,16);
                Normal.mmSn2 = Conv.ToString(msg.info,85,10);
                Normal.LastCalibDate2 = Conv.ToString(msg.info,95,8);
                Normal.TempModule2 = Conv.ToFloat(msg.info,103);

                Normal.Wires = (byte)msg.info[107];

                Normal.tScale = (byte)msg.info[108];
                Normal.tsDesc = Conv.ToString(msg.info,109,16);
                Normal.out_method = (byte)msg.info[125];
            }
        }

        /// <summary>
        /// Creates only the sub-definition that matches the layout, leaving its fields at default
        /// values, ready to be filled in before sending.
        /// </summary>
        public OutputDef(bool is_switch)
        {
            if(is_switch)
            {
                Switch = new SwitchDef();
            }
            else
            {
                Normal = new NormalDef();
            }
        }

        public OutputDef()
        {
        }

        /// <summary>
        /// The layout is chosen by whether Switch is set, and then every field of that
        /// sub-definition is copied. Strings are duplicated, and the unit is copied through its own
        /// Clone.
        /// </summary>
        public OutputDef Clone()
        {
            bool is_switch = false;
            if(Switch != null)
            {
                is_switch = true;
            }
            OutputDef ret = new OutputDef(is_switch);
            ret.ComPort = ComPort;
            ret.qType = qType;
            ret.qTcat = qTcat;
            if(is_switch)
            {
                ret.Switch = new SwitchDef();
                ret.Switch.scanLowLimit = Switch.scanLowLimit;
                ret.Switch.scanHighLimit = Switch.scanHighLimit;
                ret.Switch.pointActuating = Switch.pointActuating;
                ret.Switch.pointDeactuating = Switch.pointDeactuating;
                ret.Switch.TestsNbr = Switch.TestsNbr;
            }
            else
            {
                ret.Normal = new NormalDef();
                ret.Normal.LowB = Normal.LowB;
                ret.Normal.HighB = Normal.HighB;
                ret.Normal.Unit = Normal.Unit.Clone();
                ret.Normal.mmType = string.Copy(Normal.mmType);
                ret.Normal.mmSn = string.Copy(Normal.mmSn);
                ret.Normal.LastCalibDate = string.Copy(Normal.LastCalibDate);
                ret.Normal.TempModule = Normal.TempModule;
                ret.Normal.mmType2 = string.Copy(Normal.mmType2);
                ret.Normal.mmSn2 = string.Copy(Normal.mmSn2);
                ret.Normal.LastCalibDate2 = string.Copy(Normal.LastCalibDate2);
                ret.Normal.TempModule2 = Normal.TempModule2;
                ret.Normal.Wires = Normal.Wires;
                ret.Normal.tScale = Normal.tScale;
                ret.Normal.tsDesc = string.Copy(Normal.tsDesc);
                ret.Normal.out_method = Normal.out_method;
            }
            return ret;
        }

        /// <summary>
        /// Converts struct to an IPC Message that is sendable
        /// </summary>
        /// <param name="output">Safe struct to convert</param>
        /// <returns>IPC message to be sent</returns>
        public static implicit operator IPC.Message(OutputDef output)
        {
            // Writes the same offsets the message constructor reads. The switch layout is used
            // when Switch is non-null; otherwise the fields come from Normal.
            IPC.Message msg = new IPC.Message(IPC.MessageId.IPCM_QDEF_OUTPUT);

            msg.info[0] = (sbyte)output.ComPort;

            msg.info[1] = (sbyte)output.qType;
            msg.info[2] = (sbyte)output.qTcat;
            
            if(output.Switch != null)
            {
                Conv.SetFloat(msg.info,3,output.Switch.scanLowLimit);
                Conv.SetFloat(msg.info,7,output.Switch.scanHighLimit);
                Conv.SetFloat(msg.info,11,output.Switch.pointActuating);
                Conv.SetFloat(msg.info,15,output.Switch.pointDeactuating);
                msg.info[19] = (sbyte)output.Switch.TestsNbr;
            }
            else
            {
                Conv.SetFloat(msg.info,3,output.Normal.LowB);
                Conv.SetFloat(msg.info,7,output.Normal.HighB);
                
                msg.info[11] = (sbyte)output.Normal.Unit.MuCode;
                msg.info[12] = (sbyte)output.Normal.Unit.StdUnit;
                Conv.SetFloat(msg.info,13,output.Normal.Unit.Constant);
                Conv.SetFloat(msg.info,17,output.Normal.Unit.Factor);
                Conv.SetString(msg.info,21,10,output.Normal.Unit.Symbol);
                
                Conv.SetString(msg.info,31,16,output.Normal.mmType);
                Conv.SetString(msg.info,47,10,output.Normal.mmSn);
                Conv.SetString(msg.info,57,8,output.Normal.LastCalibDate);
                Conv.SetFloat(msg.info,65,output.Normal.TempModule);
                
                Conv.SetString(msg.info,69,16,output.Normal.mmType2);
                Conv.SetString(msg.info,85,10,output.Normal.mmSn2);
                Conv.SetString(msg.info,95,8,output.Normal.LastCalibDate2);
                Conv.SetFloat(msg.info,103,output.Normal.TempModule2);
                
                msg.info[107] = (sbyte)output.Normal.Wires;           
                msg.info[108] = (sbyte)output.Normal.tScale;
                Conv.SetString(msg.info,109,16,output.Normal.tsDesc);
                msg.info[125] = (sbyte)output.Normal.out_method;
            }
            
            return msg;
        }
    }



    /// <summary>
    /// Gathers one uploaded result set for an instrument: request data, header, input, output,
    /// optional note, and a list of single readings.
    /// </summary>
    [Serializable] public class ResultsData
    {
        public GetResultData IkData;
        public HeaderDataDef Header;
        public InputDef Input;
        public OutputDef Output;
        public ResultsNoteDef Note = null;

        /// <summary>
        /// List of ResultDef that stores clones. Add and the indexer setter copy the item, while
        /// the getter returns the stored object itself, so changes made through it affect the list.
        /// </summary>
        [Serializable] public class ResultList : System.Collections.ICollection 
        {
            private ArrayList list;
            public int Count
            {
                get{ return list.Count; }
            }

            public ResultList(ResultDef result)
            {
                list = new ArrayList();
                Add(result);
            }

            public ResultList()
            {
                list = new ArrayList();
            }

            public void Add(ResultDef result)
            {
                list.Add(result.Clone());
            }

            public void Clear()
            {
                list.Clear();
            }

            public System.Collections.IEnumerator GetEnumerator() 
            {
                return list.GetEnumerator();
            }
            public object SyncRoot
            {
                get{ return list.SyncRoot; }
            }
            public bool IsSynchronized
            {
                get{ return list.IsSynchronized; }
            }
            public void CopyTo(Array array, int index)
            {
                list.CopyTo(array, index);
            }
            public ResultDef this[int index]
            {
                get{return (ResultDef)list[index];}
                set{list[index] = value.Clone();}
            }

            /// <summary>
            /// Builds a new list by adding a clone of every item. Add clones each item again, so
            /// the new list shares nothing with this one.
            /// </summary>
            public ResultList Clone()
            {
                ResultList ret = new ResultList();
                for (int i = 0; i < Count; i++)
                {
                    ret.Add(this[i].Clone());
                }
                return ret;
            }
        };
        public ResultList Results;
        
        /// <summary>
        /// Marked volatile so reads and writes made on different threads see the latest value. The
        /// constructor and Clear set it to false.
        /// </summary>
        internal volatile bool UploadInProgress;

        /// <summary>
        /// True when either of the two high bits (mask 0xC0) of the BCPIK TrFun value is set.
        /// IkData and its BcpIk must be set before this is read.
        /// </summary>
        public bool IsSwitch
        {			
            get
            {
                return (IkData.BcpIk.TrFun & 0xc0) != 0;          
            }
        }

        /// <summary>
        /// Resets everything, including the request data and the upload flag. Results is emptied
        /// rather than replaced, so the list object stays the same.
        /// </summary>
        public void Clear()
        {
            IkData = null;
            Header = null;
            Input = null;
            Output = null;
            Note = null;
            Results.Clear();
            UploadInProgress = false;
        }

        /// <summary>
        /// Prepares for the next result set. Unlike Clear, it keeps IkData and UploadInProgress and
        /// resets only the per-result parts.
        /// </summary>
        public void NewResult()
        {
            Header = null;
            Input = null;
            Output = null;
            Note = null;
            Results.Clear();
        }

        /// <summary>
        /// Results starts as an empty list, so Clear and NewResult can call Results.Clear on a new
        /// object.
        /// </summary>
        public ResultsData()
        {
            UploadInProgress = false;
            Results = new ResultList();
        }

        /// <summary>
        /// Deep copy of each non-null part. UploadInProgress is not copied, so the copy starts with
        /// the flag false, as the constructor sets it.
        /// </summary>
        public ResultsData Clone()
        {
            ResultsData ret = new ResultsData();
            if(IkData != null)
            {
                ret.IkData = IkData.Clone();
            }
            if(Header != null)
            {
                ret.Header = Header.Clone();
            }
            if(Input != null)
            {
                ret.Input = Input.Clone();
            }
            if(Output != null)
            {
                ret.Output = Output.Clone();
            }
            if(Note != null)
            {
                ret.Note = Note.Clone();
            }
            if(Results != null)
            {
                ret.Results = Results.Clone();
            }
            return ret;
        }
    }

    /// <summary>
    /// Collection of ResultsData that stores a clone on Add and on indexer set. The getter returns
    /// the stored object.
    /// </summary>
    [Serializable] public class ResultsCollection : System.Collections.ICollection 
    {
        private ArrayList list;
        public int Count
        {
            get{ return list.Count; }
        }

        public void Add(ResultsData result)
        {
            list.Add(result.Clone());
        }

        public void Clear()
        {
            list.Clear();
        }

        public ResultsData this[int index]  // Declaracion de un indexador de la clase
        {
            get{ return (ResultsData)list[index]; }
            set{ list[index] = value.Clone(); }
        }

        public void CopyTo(Array array, int index)
        {
            list.CopyTo(array, index);
        }

        public object SyncRoot
        {
            get{ return list.SyncRoot; }
        }
        public bool IsSynchronized
        {
            get{ return list.IsSynchronized; }
        }

        public System.Collections.IEnumerator GetEnumerator() 
        {
            return list.GetEnumerator();
        }

        /// <summary>
        /// Each item read through the indexer is passed to Add, which clones it. The new collection
        /// therefore holds its own copies.
        /// </summary>
        public ResultsCollection Clone()
        {
            ResultsCollection ret = new ResultsCollection();
            for (int i = 0; i < Count; i++)
            {
                ret.Add(this[i]);
            }
            return ret;
        }

        public ResultsCollection()
        {
            list = new ArrayList();
        }
    };


    /// <summary>
    /// Combines the device data, all result sets and the calibrator information for one instrument.
    /// The accessors below prefer values from Device and fall back to the first result set.
    /// </summary>
    [Serializable] public class InstrumentResultsDef
    {
        public DeviceDataDef Device;

        public ResultsCollection Results;

        public CalibratorInfoDef CalibratorInfo;

        /// <summary>
        /// Returns Device.BcpIk when both exist, otherwise the BCPIK of the first result set,
        /// otherwise null. The fallback reads FirstResult.IkData, which must be set.
        /// </summary>
        public BCPIK BcpIk
        {
            get
            {
                if(Device != null && Device.BcpIk != null)
                {
                    return Device.BcpIk;
                }
                else if(FirstResult != null)
                {
                    return FirstResult.IkData.BcpIk;
                }
                return null;
            }
        }

        /// <summary>
        /// Uses Device.IsSwitch only when the device has a BCPIK, otherwise the first result's
        /// IsSwitch. Returns false when neither is available.
        /// </summary>
        public bool IsSwitch
        {
            get
            {
                if(Device != null && Device.BcpIk !=null)
                {
                    return Device.IsSwitch;
                }
                else if(FirstResult != null)
                {
                    return FirstResult.IsSwitch;
                }                    
                return false;
            }
        }

        /// <summary>
        /// Same fallback order as BcpIk: device input first, then the first result's input, then
        /// null.
        /// </summary>
        public InputDef Input
        {
            get
            {
                if(Device != null && Device.Input != null)
                {
                    return Device.Input;
                }
                else if(FirstResult != null)
                {
                    return FirstResult.Input;
                }
                return null;
            }
        }

        /// <summary>
        /// Same fallback order: device output first, then the first result's output, then null.
        /// </summary>
        public OutputDef Output
        {
            get
            {
                if(Device != null && Device.Output != null)
                {
                    return Device.Output;
                }
                else if(FirstResult != null)
                {
                    return FirstResult.Output;
                }
                return null;
            }
        }

        /// <summary>
        /// Returns null when Results is null or empty. Otherwise it returns the stored first item,
        /// not a copy.
        /// </summary>
        public ResultsData FirstResult
        {
            get
            {
                if(Results == null || Results.Count < 1)
                    return null;
                return Results[0];
            }
        }

        /// <summary>
        /// Clones each non-null argument. Arguments that are null leave the matching field null.
        /// </summary>
        public InstrumentResultsDef(DeviceDataDef device, ResultsCollection results, CalibratorInfoDef info)
        {
            if(device != null)
            {
                Device = device.Clone();
            }
            if(results != null)
            {
                Results = results.Clone();
            }
            if(info != null)
            {
                CalibratorInfo = info.Clone();
            }
        }

        public InstrumentResultsDef()
        {
            Device = null;
            Results = null;
            CalibratorInfo = null;
        }
    };

    /// <summary>
    /// Ordered test points plus the dwell time in milliseconds. Points are sent in chunks of up to
    /// 25, followed by a closing message that carries dwTime.
    /// </summary>
    [Serializable] public class TestPointsDef : System.Collections.ICollection 
    {
        /// <summary>
        /// One test point: the value X and a byte number. Both are written into 5 bytes of a
        /// message.
        /// </summary>
        [Serializable] public class Point
        {
            public Point(float x, byte nbr)
            {
                X = x;
                Nbr = nbr;
            }
            public Point Clone()
            {
                return new Point(X,Nbr);
            }

            public Point() {}

            public float X;
            public byte Nbr;
        }
        private ArrayList list;
        public int Count
        {
            get{ return list.Count; }
        }
        public Point this[int index]  // Declaracion de un indexador de la clase
        {
            get{ return (Point)list[index]; }
            set{ list[index] = value.Clone(); }
        }
        public void Add(Point p)
        {
            list.Add(p.Clone());
        }

        public System.Collections.IEnumerator GetEnumerator() 
        {
            return list.GetEnumerator();
        }

        public object SyncRoot
        {
            get{ return list.SyncRoot; }
        }
        public bool IsSynchronized
        {
            get{ return list.IsSynchronized; }
        }
        public void CopyTo(Array array, int index)
        {
            list.CopyTo(array,index);
        }

        public byte ComPort;

        public int dwTime; // numero de milisegundos entre cambios de punto de testeo
        /// <summary>
        /// Creates an empty point list for the given port. dwTime stays 0 until set.
        /// </summary>
        public TestPointsDef(byte comport)
        {
            list = new ArrayList();
            ComPort = comport;
        }

        public TestPointsDef()
        {
            list = new ArrayList();
        }

        
        /// <summary>
        /// Copies the port, every point (cloned again by Add) and dwTime.
        /// </summary>
        public TestPointsDef Clone()
        {
            TestPointsDef ret = new TestPointsDef(ComPort);
            for(int i=0 ; i < Count ; i++)
            {
                ret.Add(this[i]);
            }

            ret.dwTime = dwTime;
            return ret;
        }
        
        /// <summary>
        /// Reads the first chunk of points. info[1] is the point count, and point i has its float
        /// at i*5+2 and its byte at i*5+6. A count of 0 marks the closing message, in which offset
        /// 2 holds dwTime as an int instead of points.
        /// </summary>
        public TestPointsDef(IPC.Message msg)
        {
            list = new ArrayList();
            ComPort = (byte)msg.info[0];
           
            int i;
            float x;
            byte nbr;
            for(i = 0 ; i < msg.info[1] ; i++)
            {
                x = Conv.ToFloat(msg.info,i*5+2);
                nbr = (byte)msg.info[i*5+6];
                Add(new Point(x,nbr));
            }

            // is end of buffer then get the dwTime
            if(msg.info[1] == 0)
            {
                dwTime = Conv.ToInt(msg.info,2);
            }
        }

        /// <summary>
        /// Adds the points of a later chunk, using the same layout as the message constructor. A
        /// chunk with count 0 sets dwTime instead. Chunks must be passed in the order they were
        /// sent to keep the point order.
        /// </summary>
        public void Add(IPC.Message msg)
        {
            int i;
            float x;
            byte nbr;
            for(i = 0 ; i < msg.info[1] ; i++)
            {
                x = Conv.ToFloat(msg.info,i*5+2);
                nbr = (byte)msg.info[i*5+6];
                Add(new Point(x,nbr));
            }

            // is end of buffer then get the dwTime
            if(msg.info[1] == 0)
            {
                dwTime = Conv.ToInt(msg.info,2);
            }
        }

        /// <summary>
        /// Sends the points in chunks of 25. For example, 60 points give chunks of 25, 25 and 10.
        /// After the chunks, a message with count 0 and dwTime at offset 2 is always sent. With no
        /// points, only that closing message goes out.
        /// </summary>
        internal void Send(ref IPC.InterProcessProtocol ipc)
        {
            for(int i = 0 ; i < Count ; i+=25)
            {
                IPC.Message msg = new IPC.Message(IPC.MessageId.IPCM_BDWNLD_TPOINTS);
                msg.info[0] = (sbyte)ComPort;
                msg.info[1] = 25;
                // The last chunk holds the rest of the points. With 25 points per chunk, the last
                // byte used is at 24*5+6 = 126.
                if(25+i > Count)
                {
                    msg.info[1] = (sbyte)(Count-i);
                }
                for(int j = 0 ; j < msg.info[1] ; j++)
                {
                    Conv.SetFloat(msg.info,j*5+2,this[j+i].X);
                    msg.info[j*5+6] = (sbyte)this[j+i].Nbr;
                }
                ipc.Send(msg);
            }
            IPC.Message m = new IPC.Message(IPC.MessageId.IPCM_BDWNLD_TPOINTS);
            m.info[0] = (sbyte)ComPort;
            m.info[1] = 0;
            Conv.SetInt(m.info,2,dwTime);
            ipc.Send(m);
        }
    };

    /// <summary>
    /// Safe data structure to store the procedure definition
    /// </summary>
    [Serializable] public class ProcedureDef
    {
        /// <summary>
        /// Port number carried in info[0]. InstrumentDef.Send overwrites it before sending.
        /// </summary>
        public byte ComPort;

        public byte calMode;
        public byte tpAccMode;

        public float tpSetTolerance; // tolerance to manual setting of test points
        
        public float LoopPower;      // Test loop supply voltage flowing through external ammeter
        public byte LoopPowerMeasUnit;   // configuration of the units in wich we measure LoopPower
        public byte ExtPressModule;  // Module number of External pressure source (VPC301,PM291, etc) 
        
        // parameters for 3q calibration procedure
        public float FreqAmplitude; // 3q wave amplitude
        public float FreqTriggerLevel; // 3q wave amplitude
        public byte  FreqWaveForm; // type of wave forms: Sinusoidal, Rectangular, Triangular
        public short TravelTime; // sampling time after trigger level

        // Cold junction params
        public byte CjType;  // tipos de cold juncion disponibles (ver BCPIK.cs)
        public float CjTemp; // temperatura fija de cold reference o manual
       
        public byte tScale; // sets the temperature scale to use (0 = IPTS-68, 1 = ITS-90)
        public string rtsDesc = ""; // 16 char string with the model number or other description of the RTS
       
        public ProcedureDef(){}
        /// <summary>
        /// Reads the procedure layout: bytes and floats from offsets 1 to 28, the 16-character
        /// description at 29 to 44, then the loop power unit at 45, placed after the description.
        /// </summary>
        public ProcedureDef(IPC.Message msg)
        {
            ComPort = (byte)msg.info[0];
            calMode = (byte)msg.info[1];
            tpAccMode = (byte)msg.info[2];
            tpSetTolerance = Conv.ToFloat(msg.info,3);
          
            LoopPower = Conv.ToFloat(msg.info,7);
            ExtPressModule = (byte)msg.info[11];
            FreqAmplitude =  Conv.ToFloat(msg.info,12);
            FreqTriggerLevel = Conv.ToFloat(msg.info,16);
            FreqWaveForm = (byte)msg.info[20];
            TravelTime = Conv.ToShort(msg.info,21);
            
            CjType = (byte)msg.info[23];
            CjTemp = Conv.ToFloat(msg.info,24);
            
            tScale = (byte)msg.info[28];
            rtsDesc = Conv.ToString(msg.info,29,16);

            LoopPowerMeasUnit = (byte)msg.info[45];
        }

        /// <summary>
        /// Converts struct to an IPC Message that is sendable
        /// </summary>
        /// <param name="procedure">Safe struct to convert</param>
        /// <returns>IPC message to be sent</returns>
        public static implicit operator IPC.Message(ProcedureDef procedure)
        {
            // Writes the same offsets the message constructor reads, so a message built here and
            // read back by that constructor gives the same field values.
            IPC.Message msg =  new IPC.Message(IPC.MessageId.IPCM_BDWNLD_PROCEDURE);

            msg.info[0] = (sbyte)procedure.ComPort;
           
            msg.info[1] = (sbyte)procedure.calMode;
            msg.info[2] = (sbyte)procedure.tpAccMode;
            Conv.SetFloat(msg.info,3,procedure.tpSetTolerance);
            Conv.SetFloat(msg.info,7,procedure.LoopPower);
            msg.info[11] = (sbyte)procedure.ExtPressModule;
            Conv.SetFloat(msg.info,12,procedure.FreqAmplitude);
            Conv.SetFloat(msg.info,16,procedure.FreqTriggerLevel);
            msg.info[20] = (sbyte)procedure.FreqWaveForm;
            Conv.SetShort(msg.info,21,procedure.TravelTime);

            msg.info[23] = (sbyte)procedure.CjType;
            Conv.SetFloat(msg.info,24,procedure.CjTemp);

            msg.info[28] = (sbyte)procedure.tScale;
            Conv.SetString(msg.info,29,16,procedure.rtsDesc);

            msg.info[45] = (sbyte)procedure.LoopPowerMeasUnit;
            
            return msg;
        }

        /// <summary>
        /// Copies every field, duplicating the description string.
        /// </summary>
        public ProcedureDef Clone()
        {
            return new ProcedureDef
            {
                ComPort = this.ComPort,
                calMode = this.calMode,
                tpAccMode = this.tpAccMode,
                tpSetTolerance = this.tpSetTolerance,
                LoopPower = this.LoopPower,
                ExtPressModule = this.ExtPressModule,
                FreqAmplitude = this.FreqAmplitude,
                FreqTriggerLevel = this.FreqTriggerLevel,
                FreqWaveForm = this.FreqWaveForm,
                TravelTime = this.TravelTime,
                CjType = this.CjType,
                CjTemp = this.CjTemp,
                tScale = this.tScale,
                rtsDesc = String.Copy(this.rtsDesc),
                LoopPowerMeasUnit = this.LoopPowerMeasUnit
            };
        }
    }

    /// <summary>
    /// Safe data structure to store the strategy definition
    /// </summary>
    [Serializable] public class StrategyDef
    {
        public byte ComPort;

        /// <summary>
        /// The four error limits are floats at offsets 1, 5, 9 and 13 of the strategy message.
        /// </summary>
        public float ErrRejectIf;  // V1 within this % region from VS, reject point
        public float ErrAdjustIf;  // V1 outside of + or - this %, adjust UUT
        public float ErrDontAdjustIf; // V1 within this %, don't adjust UUT
        public float ErrAdjustTo;  // error to leave target UUT within Error Adjust If -%
        public byte ErrCalcRefVal; // 0=Span, 1=Point
        public byte ErrCalcRefQuant; // 0=Reading, 1=Desired
       
        public byte npAsFound; // number of points in as-found loop
        public byte npAsLeft;  // number of points in as-left loop
        
        /// <summary>
        /// Eight-character date text, written at offset 21 as an 8-character field.
        /// </summary>
        public string LastCalibDate = "19900000";

        public short CalInterval;  // Day intervals between calibration.

        public byte SwErrCalcnSideAC; //indica como calcular error switch en AC
        public byte SwErrCalcnSideDAC; //indica como calcular error switch en DAC
        public StrategyDef(){}
        /// <summary>
        /// Reads the strategy layout, which covers offsets 0 to 32: four floats, four bytes, the
        /// 8-character date at 21, a short at 29, and two bytes at 31 and 32.
        /// </summary>
        public StrategyDef(IPC.Message msg)
        {
            ComPort = (byte)msg.info[0];
           
            ErrRejectIf = Conv.ToFloat(msg.info,1);
            ErrAdjustIf = Conv.ToFloat(msg.info,5);
            ErrDontAdjustIf = Conv.ToFloat(msg.info,9);
            ErrAdjustTo = Conv.ToFloat(msg.info,13);
            ErrCalcRefVal = (byte)msg.info[17];
            ErrCalcRefQuant = (byte)msg.info[18];
    
            npAsFound = (byte)msg.info[19];
            npAsLeft = (byte)msg.info[20];

            LastCalibDate = Conv.ToString(msg.info,21,8);
            CalInterval = Conv.ToShort(msg.info,29);

            SwErrCalcnSideAC = (byte)msg.info[31];
            SwErrCalcnSideDAC = (byte)msg.info[32];

        }

        /// <summary>
        /// Converts struct to an IPC Message that is sendable
        /// </summary>
        /// <param name="strategy">Safe struct to convert</param>
        /// <returns>IPC message to be sent</returns>
        public static implicit operator IPC.Message(StrategyDef strategy)
        {
            // Writes the same offsets the message constructor reads.
            IPC.Message msg = new IPC.Message(IPC.MessageId.IPCM_BDWNLD_STRATEGY);
            msg.info[0] = (sbyte)strategy.ComPort;
           
            Conv.SetFloat(msg.info,1,strategy.ErrRejectIf);
            Conv.SetFloat(msg.info,5,strategy.ErrAdjustIf);
            Conv.SetFloat(msg.info,9,strategy.ErrDontAdjustIf);
            Conv.SetFloat(msg.info,13,strategy.ErrAdjustTo);
            msg.info[17] = (sbyte)strategy.ErrCalcRefVal;
            msg.info[18] = (sbyte)strategy.ErrCalcRefQuant;
      
            msg.info[19] = (sbyte)strategy.npAsFound;
            msg.info[20] = (sbyte)strategy.npAsLeft;

            Conv.SetString(msg.info,21,8,strategy.LastCalibDate);
            Conv.SetShort(msg.info,29,strategy.CalInterval);
          
            msg.info[31] = (sbyte)strategy.SwErrCalcnSideAC;
            msg.info[32] = (sbyte) strategy.SwErrCalcnSideDAC;

            return msg;
        }

        /// <summary>
        /// Copies every field, duplicating the date string.
        /// </summary>
        public StrategyDef Clone()
        {
            return new StrategyDef
            {
                ComPort=ComPort,
                ErrRejectIf=ErrRejectIf ,
                ErrAdjustIf=ErrAdjustIf,
                ErrDontAdjustIf=ErrDontAdjustIf,
                ErrAdjustTo=ErrAdjustTo,
                ErrCalcRefVal=ErrCalcRefVal,
                ErrCalcRefQuant=ErrCalcRefQuant,
                npAsFound=npAsFound,
                npAsLeft=npAsLeft,
                LastCalibDate=String.Copy(LastCalibDate),
                CalInterval=CalInterval,
                SwErrCalcnSideAC=SwErrCalcnSideAC,
                SwErrCalcnSideDAC=SwErrCalcnSideDAC,
            };
        }
    }

    /// <summary>
    /// Request data for a result upload. The BCPIK block starts at offset 1, with nWait as a short
    /// at 64 and the repeat count at 66.
    /// </summary>
    [Serializable] public class GetResultData
    {
        public byte ComPort;
        public BCPIK BcpIk;
        public short nWait;
        public byte rsltRepeats;

        public GetResultData(){}
        /// <summary>
        /// Builds the BCPIK from the message starting at offset 1, the same position the conversion
        /// writes it to.
        /// </summary>
        public GetResultData(IPC.Message msg)
        {
            ComPort = (byte)msg.info[0];
            BcpIk = new BCPIK(msg,1);
            nWait = Conv.ToShort(msg.info,64);
            rsltRepeats = (byte)msg.info[66];
        }
        public GetResultData(byte port, BCPIK bcpik)
        {
            ComPort = port;
            BcpIk = bcpik.Clone();
        }
        public GetResultData Clone()
        {
            // The BCPIK is cloned here, and the constructor clones it again, so the copy shares
            // nothing with this object.
            return new GetResultData(ComPort, BcpIk.Clone())
            {
                nWait = this.nWait,
                rsltRepeats = this.rsltRepeats
            };
        }

        /// <summary>
        /// Converts struct to an IPC Message that is sendable
        /// </summary>
        /// <param name="resu">Safe struct to convert</param>
        /// <returns>IPC message to be sent</returns>
        public static implicit operator IPC.Message(GetResultData resu)
        {
            // Only the port and the BCPIK are written. nWait and rsltRepeats are not included in
            // the outgoing message.
            IPC.Message msg = new IPC.Message(IPC.MessageId.IPCM_BATCH_UPLD);
            msg.info[0] = (sbyte)resu.ComPort;
            resu.BcpIk.SetBcpik(msg, 1);
            return msg;
        }

    }


    /// <summary>
    /// Result note text that may arrive over several messages. Each message gives its character
    /// count in info[1] and its text from offset 2.
    /// </summary>
    [Serializable] public class ResultsNoteDef
    {
        public byte ComPort;
        public byte BQTY;

        /// <summary>
        /// Appends the text of a later piece to Note. A piece with count 0 adds no text but still
        /// sets BQTY to 0.
        /// </summary>
        public void Add(IPC.Message msg)
        {
            BQTY = (byte)msg.info[1];
            if(BQTY == 0)
                return;
            Note += Conv.ToString(msg.info,2,BQTY);
        }

        public string Note = "";

        /// <summary>
        /// Starts Note from the first piece, reading exactly BQTY characters from offset 2.
        /// </summary>
        public ResultsNoteDef(IPC.Message msg)
        {
            ComPort = (byte)msg.info[0];
            BQTY = (byte)msg.info[1];
            Note = Conv.ToString(msg.info,2,BQTY);
        }

        public ResultsNoteDef() {}

        public ResultsNoteDef Clone()
        {
            return new ResultsNoteDef()
            {
                ComPort=ComPort,
                BQTY=BQTY,
                Note = String.Copy(Note),
            };
        }
    }

    /// <summary>
    /// Header of one result set: user, date and time texts, counts and measured temperatures, plus
    /// two serial numbers.
    /// </summary>
    [Serializable] public class HeaderDataDef
    {
        public byte ComPort;
        public string UsrId = "";
        public byte calType;
        public string CalDate = "";
        public string CalTime = "";
        public byte Nrp;
        public float cjTemp;
        public float TempAmb;
        public float TempDut;
        public float HumAmb;
        public string dutSn = "";
        public string CalibrSn = "";

        public HeaderDataDef Clone()
        {
            return new HeaderDataDef()
            {
                ComPort=ComPort,
                calType=calType,
                UsrId = string.Copy(UsrId),
                CalDate = string.Copy(CalDate),
                CalTime = string.Copy(CalTime),
                Nrp = Nrp,
                cjTemp = cjTemp,
                TempAmb = TempAmb,
                TempDut = TempDut,
                HumAmb = HumAmb,
                dutSn = string.Copy(dutSn),
                CalibrSn = string.Copy(CalibrSn),
            };
        }

        public HeaderDataDef() {}
        /// <summary>
        /// Fixed fields run from offset 0 to 105, with the 50-character DUT serial at 56. The
        /// calibrator serial has a variable length: the count is in info[106] and the text starts
        /// at 107.
        /// </summary>
        public HeaderDataDef(IPC.Message msg)
        {
            ComPort = (byte)msg.info[0];
            calType = (byte)msg.info[1];
            UsrId = Conv.ToString(msg.info,2,25);
            CalDate = Conv.ToString(msg.info,27,8);
            CalTime = Conv.ToString(msg.info,35,4);
            Nrp = (byte)msg.info[39];
            cjTemp = Conv.ToFloat(msg.info,40);
            TempAmb = Conv.ToFloat(msg.info,44);
            TempDut =Conv.ToFloat(msg.info,48);
            HumAmb = Conv.ToFloat(msg.info,52);
            dutSn = Conv.ToString(msg.info,56,50);
            CalibrSn = Conv.ToString(msg.info,107,msg.info[106]);
        }
    }
    

    /// <summary>
    /// One reading of a result. Its message layout covers offsets 0 to 15: three bytes, three
    /// floats at 3, 7 and 11, and the test point number at 15.
    /// </summary>
    [Serializable] public class ResultDef
    {
        public byte ComPort;   // number of instrument
        public byte xRes;      // x-resolution of reading
        public byte yRes;      // y-resolution of reading
        public float X;        // value used to calibrate
        public float Y;        // test point read
        public float xSpan;     // Instrument span
        public byte mmNbr;     // testpoint counter indicating the test point number

        public ResultDef(IPC.Message msg)
        {
            ComPort = (byte)msg.info[0];
            xRes = (byte)msg.info[1];
            yRes = (byte)msg.info[2];
            X = Conv.ToFloat(msg.info,3);
            Y = Conv.ToFloat(msg.info,7);
            xSpan = Conv.ToFloat(msg.info,11);
            mmNbr = (byte)msg.info[15];
        }
        
        public ResultDef() 
        { 
        }

        /// <summary>
        /// Field-by-field copy. All fields are value types, so the copy shares nothing with this
        /// object.
        /// </summary>
        public ResultDef Clone()
        {
            return new ResultDef(){
                ComPort=ComPort,
                xRes = xRes, yRes = yRes,
                X=X ,Y=Y, xSpan = xSpan, 
                mmNbr = mmNbr
            };
        }
    }


}
