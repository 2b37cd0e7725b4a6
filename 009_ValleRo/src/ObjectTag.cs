using System;

namespace ValleRo
{
	/// <summary>
	/// The rule for generated IDs of one kind: prefix, running number and suffix, for example
	/// "QCAL/", 12 and "/2024" give "QCAL/12/2024".
	/// </summary>
	[Serializable()]
	public class ObjectTag
	{
		/// <summary>
		/// The kinds of generated IDs; the number is the stored code of the kind. DeviceTag is the
		/// device ID kind and Result the certificate number kind under the names their callers use.
		/// </summary>
		public enum Types
		{
			NoTag = 0,
			Certificate = 1,
			Device = 2,
			Position = 3,
			Result = Certificate,
			DeviceTag = Device
		}

		private readonly Types type;

		public ObjectTag(Types type)
		{
			this.type = type;
		}

		public Types Type
		{
			get { return type; }
		}

		public string Prefix { get; set; }
		public int Number { get; set; }
		public string Suffix { get; set; }

		/// <summary>
		/// The ID with the current number.
		/// </summary>
		public override string ToString()
		{
			return Prefix + Number.ToString() + Suffix;
		}
	}
}
