/*
 * Lists the files in the application's base directory that match a wildcard and builds one
 * "name:version" line per file for the error report.
 */
using System;
using System.IO;
using System.Diagnostics;

namespace RalvaRa
{
	internal class FileEntries
	{
		public static string[] GetEntries( string filter)
		{
			try
			{
				return Directory.GetFiles( AppDomain.CurrentDomain.BaseDirectory, filter);
			}
			catch
			{
				return new string[0];
			}
		}

		public static string GetName( string pathName)
		{
			try
			{
				// For "C:\app\a.dll" the last backslash is at 6, giving Substring(7, 5) = "a.dll";
				// a name without a backslash comes back whole.
				return pathName.Substring(pathName.LastIndexOf('\\') + 1, pathName.Length- pathName.LastIndexOf('\\')-1);
			}
			catch
			{
				return pathName;
			}
		}

		public static string ToString( string filter)
		{	
			string ret = "";
			foreach( string item in GetEntries( filter ))
			{
				string name = GetName( item );
				try
				{
					ret = ret + name + ":" + FileVersionInfo.GetVersionInfo(item).FileVersion +"\r\n";
				}
				catch
				{
					// A file whose version cannot be read is listed as name:ERR.
					ret = ret + name + ":ERR"+"\r\n";
				}
			}
			return ret;
		}
	}
}
