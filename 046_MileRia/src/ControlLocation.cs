/*
 * Stores window layout per Type: window state, size, two splitter positions and a list of grid
 * column values. The entries are serialized as one list with XmlSerializer into a single XML file
 * under the user's application data folder. Read and Write both load the whole list through
 * ReadData. Write merges the given entry into that list and rewrites the file. Every entry shares
 * the file named from FORMNAME, whatever its Type.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace MileRia
{
	/// <summary>
	/// Summary description for ControlLocation.
	/// </summary>
	[Serializable()]
	public class ControlLocation
	{
		/// <summary>
		/// Lookup key compared with Equals in Read and Write; the empty default keeps a newly
		/// created entry from having a null Type.
		/// </summary>
		public string Type = "";
		/// <summary>
		/// Holds a FormWindowState cast to int; Write copies Width and Height only when this is
		/// Normal.
		/// </summary>
		public int State;
		public int Width;
		public int Height;
		public int TreeSplitter;
		public int GraphSplitter;
		public List<int> GridColumns;

        private const string FORMNAME = "frmManualEntry";
		private static string GetFileNameAndPath(string name)
		{
			// Example: the name frmManualEntry gives UserAppDataPath followed by
			// \Location_frmManualEntry.xml.
			return Application.UserAppDataPath + @"\Location_" + name + ".xml";
		}

		/// <summary>
		/// Returns the first stored entry whose Type equals type exactly (case-sensitive), or null
		/// when the file is missing, unreadable or has no match.
		/// </summary>
		public static ControlLocation Read(string type)
		{
			try
			{
				ControlLocation ctlLocation = null;

				List<ControlLocation> ctlLocationList = ReadData();
				if(ctlLocationList != null)
				{
					foreach(ControlLocation cl in ctlLocationList)
					{
						if(cl.Type.Equals(type))
						{
							ctlLocation = cl;
							break;
						}
					}
				}

				return ctlLocation;
			}
			catch(Exception)
			{
				// Any failure during lookup, such as a stored entry with a null Type, is reported
				// the same way as having no stored layout.
				return null;
			}
		}

        private static List<ControlLocation> ReadData()
        {
			try
			{
				List<ControlLocation> ctlLocationList = new List<ControlLocation>();
				XmlSerializer deSerializerT1 = new XmlSerializer(ctlLocationList.GetType());

                string fileName = GetFileNameAndPath(ControlLocation.FORMNAME);
				FileStream myFileStream;
				// A missing file yields null rather than an empty list, and callers treat null as
				// nothing stored.
				if (File.Exists(fileName))
				{
					myFileStream = new FileStream(fileName, FileMode.Open);
				}
				else
				{
					return null;
				}

				try 
				{
					ctlLocationList = (List<ControlLocation>)deSerializerT1.Deserialize(myFileStream);
					return ctlLocationList;
				}
				finally
				{
					// Closed in finally so a malformed file does not leave the stream open; the
					// deserialization exception still reaches the outer catch and becomes null.
					myFileStream.Close();
				}
			}
			catch(Exception)
			{
				return null;
			}
        }

		public static void Write(ControlLocation ctlLocation)
		{
			try
			{
				List<ControlLocation> ctlLocationList = ReadData();

                if (ctlLocationList == null)
                {
                    ctlLocationList = new List<ControlLocation>();
                    ctlLocationList.Add(ctlLocation);
                }
                else
                {
                    bool found = false;
                    foreach (ControlLocation ctl in ctlLocationList)
                    {
                        if (ctl.Type.Equals(ctlLocation.Type))
                        {
                            ctl.State = ctlLocation.State;
                            // Tests the state just copied, so a maximized or minimized window
                            // keeps the last normal size: a stored Width of 800 with an incoming
                            // Maximized state and Width 1920 stays 800.
                            if (ctl.State == (int)FormWindowState.Normal)
                            {
                                ctl.Width = ctlLocation.Width;
                                ctl.Height = ctlLocation.Height;
                            }
                            ctl.TreeSplitter = ctlLocation.TreeSplitter;
                            ctl.GraphSplitter = ctlLocation.GraphSplitter;
                            // A null GridColumns leaves the stored columns untouched.
                            if (ctlLocation.GridColumns != null)
                            {
                                ctl.GridColumns = ctlLocation.GridColumns;
                            }
                            found = true;
                            break;
                        }
                    }

                    if (!found)
                    {
                        ctlLocationList.Add(ctlLocation);
                    }
                }
				XmlSerializer deSerializerT1 = new XmlSerializer(ctlLocationList.GetType());

				// FileMode.Create truncates any existing file, so the whole merged list is written
				// out each time.
				FileStream myFileStream = new FileStream(GetFileNameAndPath(ControlLocation.FORMNAME), FileMode.Create);
				try 
				{
					deSerializerT1.Serialize(myFileStream, ctlLocationList);
				}
				finally 
				{
					myFileStream.Close();
				}
			}
			catch(Exception)
			{
				// On any failure the layout file is deleted, so the next Read starts with no
				// stored layouts.
				File.Delete(GetFileNameAndPath(ControlLocation.FORMNAME));
			}
		}
	}
}
