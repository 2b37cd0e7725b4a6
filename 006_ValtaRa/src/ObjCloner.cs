using System;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace ValtaRa
{
	/// <summary>
	/// Object cloner
	/// </summary>
	public class ObjCloner
	{
		public ObjCloner(){}

		// We use a static method because we don't need an
		// ObjCloner object, so why create one?
		public static object DeepCopy( object originalObject ) 
		{
			BinaryFormatter binFmt = new BinaryFormatter();

			using (MemoryStream memStream = new MemoryStream()) 
			{
				binFmt.Serialize( memStream, originalObject );
				// Rewinds to the start so Deserialize reads what was just written.
				memStream.Seek( 0, SeekOrigin.Begin );
				object newObject = binFmt.Deserialize( memStream );
				memStream.Close();
				return newObject;
			}			
		}
	}
}
