/*
 * StringWriter whose Encoding property returns the encoding given at construction, so
 * XmlTextWriter declares that encoding instead of UTF-16.
 */
using System.IO;
using System.Text;

namespace ValtaRa
{
	internal class StringWriterWithEncoding : System.IO.StringWriter 
	{
		private Encoding encoding;

		public StringWriterWithEncoding(Encoding encoding)
		{
			this.encoding = encoding;
		}

		public override Encoding Encoding
		{
			get
			{
				return encoding;
			}
		}
	}
}
