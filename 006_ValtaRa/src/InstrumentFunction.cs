/*
 * Models one measurement function of an instrument: input, optional parameter blocks, transfer
 * relationship, output, supply, error calculation and scale data, serialized as child elements of
 * one XML element named after the runtime type. Property setters stamp each IOBlock with its role,
 * and the Input, Output and Relationship setters keep an XmtrFunction relationship's ranges in
 * step whichever is assigned first. ReadValues reads the base attributes, then its own, then loops
 * over child elements, dispatching by element name and routing IOBlocks by their stored role.
 * GetXml wraps WriteValues to produce an XML string declared as UTF-8.
 */
using System;
using System.Collections;
using System.Text;
using System.Xml;
using ValtaRa.Exceptions;

namespace ValtaRa
{
	/// <summary>
	/// This is the Instrument Function class that comes from QCAL and models
	/// the Instrument function for the entierety of the calibration
	/// functionality.
	/// </summary>
	[Serializable]
	public class InstrumentFunction : Instrument
	{
		/// <summary>
		/// Creates an instrument function without a function code
		/// </summary>
		public InstrumentFunction() : this(int.MinValue)
		{ 
		}

		/// <summary>
		/// Functions built here start with an error calculation referenced to the output side using
		/// absolute errors; the XML constructor does not call this, so it gets one only from an
		/// ErrCalculation element.
		/// </summary>
		public InstrumentFunction(int funCode)
		{
			this._funCode = funCode;

			ErrCalculation.ReferenceSides outputReferenceSide = ErrCalculation.ReferenceSides.OUTPUT;
			this.errCalculation = new ErrCalculation(this,outputReferenceSide,Constants.MeasErrorTypes.Absolute);
		}

		#region Properties

		public int ChannelNumber
		{
			get
			{
				return channelNumber;
			}
			set
			{
				channelNumber = value;
			}
		}

		

		public IOBlock Input
		{
			get
			{
				return _input; 
			}
			set
			{
				// SetRole is called before storing, so the value must be non-null here, unlike the
				// Output and Supply setters.
				value.SetRole( Constants.EntityRoles.Input );
				_input = value;
				// Checklist inputs are not pushed to the relationship; any other input is cast to
				// Range for the XmtrFunction.
				if(! (value is IOBlockCheckList) && _relationship != null && _relationship is XmtrFunction)
				{
					((XmtrFunction)_relationship).SetInputRange((Range)_input);
				}
			}
		}

		public IOBlock[] InputParameters
		{
			get
			{
				return _inputParameters; 
			}
			set
			{
				// Each block in the array is stamped with the Parameter role, so the array itself
				// must not be null.
				foreach( IOBlock iob in value )
				{
					iob.SetRole(Constants.EntityRoles.Parameter);
				}
				_inputParameters = value;
			}
		}

		public virtual TrFunction Relationship
		{
			get
			{
				return _relationship; 
			}
			set
			{
				// Handles the order where Input or Output was set before the relationship; the
				// Input and Output setters handle the reverse order.
				if(value is XmtrFunction)
				{
					if(_input != null)
					{
						((XmtrFunction)value).SetInputRange((Range)_input);
					}
					if(_output != null)
					{
						((XmtrFunction)value).SetOutputRange((Range)_output);
					}
				}

				_relationship = value;
			}
		}

		public virtual IOBlock Output
		{
			get
			{
				return _output; 
			}
			set
			{ 
				if(value != null )
				{
					value.SetRole( Constants.EntityRoles.Output );
				}
				_output = value;
				if(value != null && !(value is IOBlockCheckList) && _relationship != null && _relationship is XmtrFunction)
				{
					((XmtrFunction)_relationship).SetOutputRange((Range)_output);
				}
			}
		}

		public IOBlock Supply
		{
			get
			{
				return _supply; 
			}
			set
			{ 
				if(value != null )
				{
					value.SetRole( Constants.EntityRoles.Supply );
				}
				_supply = value;
			}
		}

		public ErrCalculation ErrCalculation
		{
			get
			{
				return errCalculation; 
			}
			set
			{ 
				errCalculation = value;
			}
		}

		public ScaleInstrument ScaleInstrument
		{
			get
			{
				return scaleInstrument;
			}
			set
			{
				scaleInstrument = value;
			}
		}		

		public ValtaRa.Constants.RepeatabilityFormula RepeatabilityFormula
		{
			get
			{
				return repeatabilityFormula; 
			}
			set
			{ 
				repeatabilityFormula = value;
			}
		}
		#endregion

		#region Methods
		public bool IsSwitch()
		{	
			return _output is IOBlockState;
		}

		/// <summary>
		/// Reads _input.Range and _input.Unit, so Input must already be set; the function counts as
		/// a scale when the input unit's quantity code is MASS.
		/// </summary>
		public bool IsScale()
		{	
			if(_input.Range!=null) return (_input.Unit.QuantityCode == (int)Constants.Quantities.MASS);
			return false;
		}

		public bool IsCheckList()
		{	
			return _input is IOBlockCheckList;	
		}

		public bool IsConventional()
		{	
			// The non-short-circuit | evaluates all three tests, so IsScale runs even for switches
			// and checklists and needs Input to be set.
			return !(IsSwitch() | IsScale() | IsCheckList());
		}

		public int FunCode
		{
			get
			{
				return this._funCode;
			}
		}

		/// <summary>
		/// Determine if the IS a zero range type function.
		/// 
		/// This will tell if the Output or Input are of zero range type.
		/// </summary>
		public bool IsZeroRange 
		{
			// Checklists are never zero range; for a switch, whose output is a state block, only
			// the input range is checked; otherwise a zero range on either side is enough.
			get
			{
				if(this.IsCheckList())
				{
					return false;
				}

				//Switch
				if(this.IsSwitch()) 
				{
					return ((_input	 != null && _input.Range	 != null && _input.Range.IsZero));
				}

				return ((_input	 != null && _input.Range	 != null && _input.Range.IsZero) ||
						(_output != null && _output.Range	!= null && _output.Range.IsZero));
			}
		}

		public override string ToString() { return this.Name; }

		#endregion

		#region "Serialization"
		
		/// <summary>
		/// Expects the reader on this function's start element and leaves it on the matching end
		/// tag.
		/// </summary>
		public InstrumentFunction(XmlTextReader xmlRd)
		{
			ReadValues(xmlRd);
		}

		protected override void ReadValues(XmlTextReader xmlRd)
		{
			// Parameter blocks are collected here and assigned as one array at the closing tag,
			// since the InputParameters setter takes the whole array.
			ArrayList arlInputParameters = new ArrayList();
			base.ReadValues(xmlRd);

			// XmlConvert.ToInt32 throws on a missing or non-numeric attribute, so FunCode and
			// ChannelNumber are both required.
			_funCode = XmlConvert.ToInt32(xmlRd.GetAttribute("FunCode"));
			Abbrn = xmlRd.GetAttribute("Abbrn");
			// ParseEnum returns null for a missing or unknown name, and unboxing that null into
			// the enum throws NullReferenceException, so EventClass must name a member.
			EventClass = (Constants.EventClasses)CFHelpers.ParseEnum(typeof(ValtaRa.Constants.EventClasses), xmlRd.GetAttribute("EventClass")) ;
			this.channelNumber = XmlConvert.ToInt32(xmlRd.GetAttribute("ChannelNumber"));
			// A default AppSettings is kept when no AppSettings element follows.
			this.AppSettings = new AppSettings();
			while(xmlRd.Read())
			{
				// MoveToContent skips whitespace, comments and processing instructions so only
				// element and end-tag nodes are examined.
				xmlRd.MoveToContent();

				if(xmlRd.NodeType == XmlNodeType.EndElement)
				{
					// Matching the runtime type name lets derived classes reuse this loop with
					// their own element name.
					if(xmlRd.Name == this.GetType().Name)
					{
						if(arlInputParameters.Count > 0)
						{
							this.InputParameters = (IOBlock[]) arlInputParameters.ToArray(typeof(IOBlock));
						}
						break;
					}
				}
				else if(xmlRd.NodeType == XmlNodeType.Element)
				{
					//get the IOBlock objects
					IOBlock iob = null;
					// Each child constructor takes the reader on its own element; an unrecognised
					// element name aborts the read with NotSupportedException.
					if(xmlRd.Name == typeof(IOBlockValue).Name)
					{
						iob = new IOBlockValue(xmlRd);
					}
					else if(xmlRd.Name == typeof(IOBlockPressure).Name)
					{
						iob = new IOBlockPressure(xmlRd);
					}
					else if(xmlRd.Name == typeof(IOBlockElectrical).Name)
					{
						iob = new IOBlockElectrical(xmlRd);
					}
					else if(xmlRd.Name == typeof(IOBlockTemperature).Name)
					{
						iob= new IOBlockTemperature(xmlRd); 
					}
					else if(xmlRd.Name == typeof(IOBlockState).Name)
					{
						iob= new IOBlockState(xmlRd);
					}
					else if(xmlRd.Name == typeof(IOBlockPH).Name)
					{
						iob = new IOBlockPH(xmlRd);
					}
					else if(xmlRd.Name == typeof(IOBlockDigital).Name)
					{
						iob = new IOBlockDigital(xmlRd);
					}
					else if(xmlRd.Name == typeof(IOBlockMass).Name)
					{
						iob = new IOBlockMass(xmlRd);
					}
					else if(xmlRd.Name == typeof(ErrCalculation).Name)
					{
						// These non-IOBlock children are assigned directly and leave iob null, so
						// the role switch below is skipped for them.
						this.ErrCalculation = new ErrCalculation(xmlRd,this);
					}
					else if(xmlRd.Name == typeof(StandardTransferFunction).Name)
					{
						// Assigning through Relationship pushes any Input and Output already read
						// into the new relationship if it is an XmtrFunction.
						this.Relationship = new StandardTransferFunction(xmlRd);
					}
					else if(xmlRd.Name == typeof(SwitchTransferFunction).Name)
					{
						this.Relationship = new SwitchTransferFunction(xmlRd);
					}
					else if(xmlRd.Name == typeof(TrUserDefinedCalPoints).Name)
					{
						this.Relationship = new TrUserDefinedCalPoints(xmlRd);
					}
					else if(xmlRd.Name == typeof(ScaleInstrument).Name)
					{
						this.scaleInstrument = new ScaleInstrument(xmlRd);
					} 
					else if(xmlRd.Name == typeof(AppSettings).Name)
					{
						this.AppSettings = new AppSettings(xmlRd);
					}
					else
					{
						throw new NotSupportedException("No Xml de-serialization for: "+ xmlRd.Name);
					}
					//end get IOBlock objects

					if(iob != null)
					{
						// The role comes from the block's own XML and the setters stamp it again;
						// a role outside these four throws NotImplementedException.
						switch(iob.Role)
						{
							case Constants.EntityRoles.Input:
							{
								this.Input = iob;
								break;
							}
							case Constants.EntityRoles.Output:
							{
								this.Output = iob;
								break;
							}
							case Constants.EntityRoles.Supply:
							{
								this.Supply = iob;
								break;
							}
							case Constants.EntityRoles.Parameter:
							{
								arlInputParameters.Add(iob);
								break;
							}
							default:
							{
								throw new NotImplementedException();
							}
						}
					}
				}
			}		
		}

		/// <summary>
		/// Opens the element before calling the base so the base attributes land on it; children
		/// follow in a fixed order, while the reader dispatches by name and does not rely on it.
		/// </summary>
		internal override void WriteValues(XmlTextWriter xmlWr)
		{

			xmlWr.WriteStartElement(this.GetType().Name.ToString());

			base.WriteValues(xmlWr);

			xmlWr.WriteAttributeString("FunCode", XmlConvert.ToString(_funCode));
			xmlWr.WriteAttributeString("Abbrn", Abbrn);
			xmlWr.WriteAttributeString("EventClass", EventClass.ToString());
			xmlWr.WriteAttributeString("ChannelNumber", XmlConvert.ToString(this.channelNumber));
			
			if(this.AppSettings != null)
			{
				this.AppSettings.WriteValues(xmlWr);
			}

			// Scale data is written only for the SCALE_CALIBRATION event class, and
			// scaleInstrument must then be set.
			if(this.EventClass == Constants.EventClasses.SCALE_CALIBRATION)
			{
				scaleInstrument.WriteValues(xmlWr);
			}

			// Input, Output and ErrCalculation are written without null checks, so all three must
			// be set before serializing.
			this.Input.WriteValues(xmlWr);

			if(this.InputParameters != null)
			{
				foreach(IOBlock iob in this.InputParameters)
				{
					iob.WriteValues(xmlWr);

				}
			}

			if(this.Relationship != null)
			{
				this.Relationship.WriteValues(xmlWr);
			}

			this.Output.WriteValues(xmlWr);

			if(this.Supply != null)
			{
				this.Supply.WriteValues(xmlWr);
			}


			this.ErrCalculation.WriteValues(xmlWr); 

			xmlWr.WriteEndElement();
		}

		/// <summary>
		/// StringWriterWithEncoding makes the declaration say UTF-8 rather than the UTF-16 a plain
		/// StringWriter reports; any failure is rethrown as XmlSerializationException with the
		/// original as inner exception.
		/// </summary>
		public string GetXml()
		{	
			try
			{
				StringWriterWithEncoding sw = new StringWriterWithEncoding(Encoding.UTF8);
				XmlTextWriter xmltw = new XmlTextWriter(sw);
				XmlHelpers.InitializeXmlTextWriter(xmltw);
				this.WriteValues(xmltw);
				xmltw.Close();

				return sw.ToString();
			}
			catch(Exception exc)
			{
				throw new XmlSerializationException("Xml serialization failed.", exc);
			}
		}

		#endregion

		#region "Private members"
		private int _funCode;
		#endregion
		
		#region "Public members"
		public string Abbrn;
		public Constants.EventClasses EventClass;
		/// <summary>
		/// Defaults to 1 until set; ReadValues always overwrites it from the ChannelNumber
		/// attribute.
		/// </summary>
		private int channelNumber = 1;
		private IOBlock _input;
		private IOBlock[] _inputParameters;
		private TrFunction _relationship;
		private IOBlock _output;
		private IOBlock _supply;
		private ErrCalculation errCalculation;
		private ScaleInstrument scaleInstrument;
		public AppSettings AppSettings;	
		/// <summary>
		/// Neither ReadValues nor WriteValues carries this value, so a function built from XML
		/// starts at AVERAGE.
		/// </summary>
		private ValtaRa.Constants.RepeatabilityFormula repeatabilityFormula = ValtaRa.Constants.RepeatabilityFormula.AVERAGE;
		#endregion "Public members"
	}
}
