/*
 * Holds the name, path and port type of one calibrator serial port. Equality compares only Type
 * and Name, so entries that differ only in Path count as equal.
 */
using System;
using System.IO;

namespace SelsaRel
{
	///<summary>
	///Class containing all calibrator serial port data;
	///</summary>
	struct ComPortData
	{
		public string Name;
		public string Path;
		public PortType Type;
		
		public override string ToString()
		{
			return "name=" + Name + ", path=" + Path + ", type=" + Type.ToString();
		}
		public override bool Equals(object obj)
		{
			// Unboxes without a type check, so comparing with null or with another type throws.
			ComPortData data = (ComPortData)obj;
			if(this.Type != data.Type)
				return false;
				
			if(!this.Name.Equals(data.Name))
				return false;

			return true;
		}
		public override int GetHashCode()
		{
			return base.GetHashCode ();
		}
	}
}
