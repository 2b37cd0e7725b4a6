/*
 * Helpers for version matching, free-field export, calibration-interface error messages and result
 * inspection, all kept as static members with no instance state. The version checks come in three
 * forms: trimmed text matching against a ';' list, numeric matching of the highest of several
 * versions against a ';' list, and part-by-part dotted matching of client strings against a server
 * version. GetFreeFieldTexts queries the language manager and the instrument services and writes
 * their answers into one indented XML string. CalibIntErrorMsg turns a CalibIntError into a
 * three-line text of main message, detail and raw codes. The only shared state is the pair of
 * static receiving and sending flags, which any caller in the process can read or overwrite.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml;
using ValtaRa;
using ValleRo;
using TalbedexLang;
using IPC;
namespace CalteRix
{
	/// <summary>
	/// Stateless apart from the two flag fields, so its methods can be called in any order and none
	/// depends on another having run first.
	/// </summary>
	public static class Helpers
	{
		/// <summary>
		/// Backing field for IsReceiving; static, so one value is shared by every caller, and no
		/// lock is taken when it is read or written.
		/// </summary>
		private static bool _receiving;
		/// <summary>
		/// Backing field for IsSending; like _receiving it is a single process-wide value read and
		/// written without locking.
		/// </summary>
		private static bool _sending;
		/// <summary>
		/// Text match of one firmware version against a ';'-separated list; both sides are trimmed,
		/// so "2.10" matches " 2.10 ;2.11" but "2.1" does not match "2.10". A null firmwareVersion
		/// or requiredVersions throws before any comparison.
		/// </summary>
		public static bool DoesVersionNumberExistsInList(string firmwareVersion, string requiredVersions)
		{
			// Split keeps empty entries, so a trailing ';' yields an empty entry, which matches
			// only when firmwareVersion is empty or all whitespace.
			foreach (string v in requiredVersions.Split(new char[] { ';' }))
			{
				// Trimming happens on every comparison, so spaces around list entries or around
				// the firmware string never prevent a match.
				if (firmwareVersion.Trim() == v.Trim())
				{
					return true;
				}
			}
			// Reached when no entry matched, including when the list holds only empty or
			// whitespace entries that differ from the trimmed firmware string.
			return false;
		}
		/// <summary>
		/// Numeric overload: finds the highest value in versions and reports whether any required
		/// entry equals it within 0.0001. Only the highest version counts, so versions
		/// ["1.5","2.0"] with required "1.5" gives false, while required "1.5;2" gives true.
		/// </summary>
		public static bool DoesVersionNumberExistsInList(List<string> versions, string requiredVersions)
		{
			// Starts at 0.0, so an empty versions list compares as version 0 and matches a
			// required "0"; negative versions can never raise it.
			double highest = 0.0;
			foreach (string versionText in versions)
			{
				// Invariant culture makes '.' the decimal point regardless of the machine's
				// settings; text that is not a single number, such as "1.2.3", throws
				// FormatException and aborts the whole check.
				double version = double.Parse(versionText, CultureInfo.InvariantCulture);
				// Strict greater-than keeps the first of equal values; since only the number is
				// kept, this has no visible effect on the result.
				if (version > highest)
				{
					highest = version;
				}
			}
			// Same ';' list format as the text overload, but entries here are parsed as numbers
			// rather than compared as text.
			string[] requiredTexts = requiredVersions.Split(new char[] { ';' });
			foreach (string requiredText in requiredTexts)
			{
				// Unlike the text overload, empty entries are skipped, so "1.5;;2.0;" parses
				// cleanly; an entry of only spaces is not skipped.
				if (!string.IsNullOrEmpty(requiredText))
				{
					// A non-numeric required entry throws FormatException, even if an earlier
					// entry would already have matched on a later pass.
					double requiredNumber = double.Parse(requiredText, CultureInfo.InvariantCulture);
					// The tolerance absorbs binary rounding of doubles; because the values are
					// numbers, "2.10" and "2.1" both parse to 2.1 and match here, which the text
					// overload would reject.
					if (Math.Abs(requiredNumber - highest) < 0.0001)
					{
						return true;
					}
				}
			}
			return false;
		}
		/// <summary>
		/// True when any client DTO version matches the ELVILIX version part by part. Only as many
		/// dot-separated parts as the client string has are compared, so a client "1.2" matches a
		/// ELVILIX "1.2.7". Parts are compared as text, so "1.02" and "1.2" do not match.
		/// </summary>
		public static bool ClientCwsiDtoVersionSameThatElvilix(string elvilixDtoVersion, IEnumerable<string> clientDtoVersions)
		{
			// An empty client list gives false; Any stops at the first matching entry, and a null
			// entry would throw inside VersionNumbersSame when it is split.
			return clientDtoVersions.Any((string dtoVersion) => VersionNumbersSame(elvilixDtoVersion, dtoVersion));
		}
		/// <summary>
		/// The ELVILIX API version is a byte, compared through its decimal text. Client entries must
		/// therefore be plain integers such as "3". "03" or "3.0" never match.
		/// </summary>
		public static bool ClientCwsiApiVersionSameThatElvilix(byte elvilixApiVersion, IEnumerable<string> clientApiVersion)
		{
			// Comparison is exact text, so an entry with surrounding spaces such as " 3" fails as
			// well; an empty client list gives false.
			return clientApiVersion.Any((string apiVersion) => elvilixApiVersion.ToString() == apiVersion);
		}
		/// <summary>
		/// Walks only the client (dto) parts and fails as soon as the ELVILIX string runs out of
		/// parts or a part differs. Example: dto "1.2.7" against ELVILIX "1.2" reaches i=2, which
		/// is past the two ELVILIX parts, so the result is false.
		/// </summary>
		private static bool VersionNumbersSame(string elvilixVer, string dtoVer)
		{
			string[] dtoParts = dtoVer.Split(new char[] { '.' });
			string[] elvilixParts = elvilixVer.Split(new char[] { '.' });
			// The loop bound is the client part count, which is why extra ELVILIX parts beyond it
			// are ignored.
			for (int i = 0; i < dtoParts.Length; i++)
			{
				// The length test comes first so that elvilixParts[i] is never read past the end
				// of the array.
				if (i >= elvilixParts.Length || dtoParts[i] != elvilixParts[i])
				{
					return false;
				}
			}
			return true;
		}
		/// <summary>
		/// Reads the server API version from the ServerApiVersionAttribute on the assembly that
		/// defines that attribute type; the byte it returns is of the type that
		/// ClientCwsiApiVersionSameThatElvilix takes as elvilixApiVersion.
		/// </summary>
		public static byte GetElvilixCwsiApiVersion()
		{
			// Locates the assembly through the attribute type itself, so the lookup does not
			// depend on which assembly is running.
			Assembly assembly = typeof(Vellelia.CWSI.Domain.CommonApi.Assembly.ServerApiVersionAttribute).Assembly;
			Vellelia.CWSI.Domain.CommonApi.Assembly.ServerApiVersionAttribute attributeFromAssembly = Vellelia.CWSI.Infrastructure.Configuration.Utilities.AssemblyAttributeResolver<Vellelia.CWSI.Domain.CommonApi.Assembly.ServerApiVersionAttribute>.GetAttributeFromAssembly(assembly);
			return attributeFromAssembly.Version;
		}
		/// <summary>
		/// Builds one XML document as a string: root FreeFields with a BxDataVersion attribute,
		/// then 50 localized label elements and 50 visibility flag elements. The five sections
		/// (Result, Procedure, Position, Device, Function) each have five FreeField and five
		/// FreeCheck entries.
		/// </summary>
		internal static string GetFreeFieldTexts(IInstrumentServices instrumentServices)
		{
			// Written as the BxDataVersion attribute of the root; changing it changes the format
			// version readers of the XML see.
			string formatVersion = "1.0";
			// A StringWriter reports UTF-16 as its encoding, so the XML declaration written below
			// says encoding="utf-16" even though the result is returned as a .NET string.
			StringWriter stringWriter = new StringWriter();
			// Indented formatting places each element on its own line, which makes the returned
			// text longer but does not change its content.
			XmlTextWriter xmlTextWriter = new XmlTextWriter(stringWriter)
			{
				Formatting = Formatting.Indented
			};
			// Writes the XML declaration with standalone="yes"; it must come before the root
			// element.
			xmlTextWriter.WriteStartDocument(standalone: true);
			xmlTextWriter.WriteStartElement("FreeFields");
			// Attributes must be written before any child content; placing this after the comment
			// below would make the writer throw InvalidOperationException.
			xmlTextWriter.WriteAttributeString("BxDataVersion", formatVersion);
			// Comments are written into the output XML itself and appear before each of the two
			// sections.
			xmlTextWriter.WriteComment("UI texts for Free Fields");
			// Result section labels come from the ResultProperties form; element n maps to label
			// lblFreen or lblFreeCheckn, and this section's default text reads "Free Text n" while
			// the other sections use "Free Field n".
			xmlTextWriter.WriteElementString("ResultFreeField1", LangMan.GetFormText("ResultProperties", "lblFree1", "Free Text 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ResultFreeField2", LangMan.GetFormText("ResultProperties", "lblFree2", "Free Text 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ResultFreeField3", LangMan.GetFormText("ResultProperties", "lblFree3", "Free Text 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ResultFreeField4", LangMan.GetFormText("ResultProperties", "lblFree4", "Free Text 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ResultFreeField5", LangMan.GetFormText("ResultProperties", "lblFree5", "Free Text 5", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ResultFreeCheck1", LangMan.GetFormText("ResultProperties", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ResultFreeCheck2", LangMan.GetFormText("ResultProperties", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ResultFreeCheck3", LangMan.GetFormText("ResultProperties", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ResultFreeCheck4", LangMan.GetFormText("ResultProperties", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ResultFreeCheck5", LangMan.GetFormText("ResultProperties", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.COMPLETE));
			// Procedure section labels come from the CalProcedure form using the same
			// lblFree/lblFreeCheck pattern.
			xmlTextWriter.WriteElementString("ProcedureFreeField1", LangMan.GetFormText("CalProcedure", "lblFree1", "Free Field 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ProcedureFreeField2", LangMan.GetFormText("CalProcedure", "lblFree2", "Free Field 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ProcedureFreeField3", LangMan.GetFormText("CalProcedure", "lblFree3", "Free Field 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ProcedureFreeField4", LangMan.GetFormText("CalProcedure", "lblFree4", "Free Field 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ProcedureFreeField5", LangMan.GetFormText("CalProcedure", "lblFree5", "Free Field 5", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck1", LangMan.GetFormText("CalProcedure", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck2", LangMan.GetFormText("CalProcedure", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck3", LangMan.GetFormText("CalProcedure", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck4", LangMan.GetFormText("CalProcedure", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck5", LangMan.GetFormText("CalProcedure", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.COMPLETE));
			// Position section labels come from the PosView form.
			xmlTextWriter.WriteElementString("PositionFreeField1", LangMan.GetFormText("PosView", "lblFree1", "Free Field 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("PositionFreeField2", LangMan.GetFormText("PosView", "lblFree2", "Free Field 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("PositionFreeField3", LangMan.GetFormText("PosView", "lblFree3", "Free Field 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("PositionFreeField4", LangMan.GetFormText("PosView", "lblFree4", "Free Field 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("PositionFreeField5", LangMan.GetFormText("PosView", "lblFree5", "Free Field 5", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("PositionFreeCheck1", LangMan.GetFormText("PosView", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("PositionFreeCheck2", LangMan.GetFormText("PosView", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("PositionFreeCheck3", LangMan.GetFormText("PosView", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("PositionFreeCheck4", LangMan.GetFormText("PosView", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("PositionFreeCheck5", LangMan.GetFormText("PosView", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.COMPLETE));
			// Device section labels come from the DevView form.
			xmlTextWriter.WriteElementString("DeviceFreeField1", LangMan.GetFormText("DevView", "lblFree1", "Free Field 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("DeviceFreeField2", LangMan.GetFormText("DevView", "lblFree2", "Free Field 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("DeviceFreeField3", LangMan.GetFormText("DevView", "lblFree3", "Free Field 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("DeviceFreeField4", LangMan.GetFormText("DevView", "lblFree4", "Free Field 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("DeviceFreeField5", LangMan.GetFormText("DevView", "lblFree5", "Free Field 5", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("DeviceFreeCheck1", LangMan.GetFormText("DevView", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("DeviceFreeCheck2", LangMan.GetFormText("DevView", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("DeviceFreeCheck3", LangMan.GetFormText("DevView", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("DeviceFreeCheck4", LangMan.GetFormText("DevView", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("DeviceFreeCheck5", LangMan.GetFormText("DevView", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.COMPLETE));
			// Function section labels come from the FuncView form.
			xmlTextWriter.WriteElementString("FunctionFreeField1", LangMan.GetFormText("FuncView", "lblFree1", "Free Field 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("FunctionFreeField2", LangMan.GetFormText("FuncView", "lblFree2", "Free Field 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("FunctionFreeField3", LangMan.GetFormText("FuncView", "lblFree3", "Free Field 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("FunctionFreeField4", LangMan.GetFormText("FuncView", "lblFree4", "Free Field 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("FunctionFreeField5", LangMan.GetFormText("FuncView", "lblFree5", "Free Field 5", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("FunctionFreeCheck1", LangMan.GetFormText("FuncView", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("FunctionFreeCheck2", LangMan.GetFormText("FuncView", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("FunctionFreeCheck3", LangMan.GetFormText("FuncView", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("FunctionFreeCheck4", LangMan.GetFormText("FuncView", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.COMPLETE));
			xmlTextWriter.WriteElementString("FunctionFreeCheck5", LangMan.GetFormText("FuncView", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.COMPLETE));
			// The free-field DataSet is fetched once and passed to all 50 visibility queries, so
			// every flag comes from the same snapshot rather than a fresh query per field.
			DataSet allFreeFields = instrumentServices.GetAllFreeFields();
			xmlTextWriter.WriteComment("Visible status for Free Fields");
			// Result flags query table CALREPEATHISTORY; UFTEXTn corresponds to FreeFieldn and
			// UFBOOLEANn to FreeCheckn. XmlConvert writes the boolean as lowercase "true" or
			// "false".
			xmlTextWriter.WriteElementString("ResultFreeField1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT1", allFreeFields)));
			xmlTextWriter.WriteElementString("ResultFreeField2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT2", allFreeFields)));
			xmlTextWriter.WriteElementString("ResultFreeField3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT3", allFreeFields)));
			xmlTextWriter.WriteElementString("ResultFreeField4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT4", allFreeFields)));
			xmlTextWriter.WriteElementString("ResultFreeField5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT5", allFreeFields)));
			xmlTextWriter.WriteElementString("ResultFreeCheck1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN1", allFreeFields)));
			xmlTextWriter.WriteElementString("ResultFreeCheck2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN2", allFreeFields)));
			xmlTextWriter.WriteElementString("ResultFreeCheck3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN3", allFreeFields)));
			xmlTextWriter.WriteElementString("ResultFreeCheck4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN4", allFreeFields)));
			xmlTextWriter.WriteElementString("ResultFreeCheck5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN5", allFreeFields)));
			// Procedure flags query table CALPROCEDURE with the same UFTEXT/UFBOOLEAN numbering.
			xmlTextWriter.WriteElementString("ProcedureFreeField1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT1", allFreeFields)));
			xmlTextWriter.WriteElementString("ProcedureFreeField2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT2", allFreeFields)));
			xmlTextWriter.WriteElementString("ProcedureFreeField3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT3", allFreeFields)));
			xmlTextWriter.WriteElementString("ProcedureFreeField4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT4", allFreeFields)));
			xmlTextWriter.WriteElementString("ProcedureFreeField5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT5", allFreeFields)));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN1", allFreeFields)));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN2", allFreeFields)));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN3", allFreeFields)));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN4", allFreeFields)));
			xmlTextWriter.WriteElementString("ProcedureFreeCheck5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN5", allFreeFields)));
			// Position flags query table POSITION.
			xmlTextWriter.WriteElementString("PositionFreeField1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT1", allFreeFields)));
			xmlTextWriter.WriteElementString("PositionFreeField2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT2", allFreeFields)));
			xmlTextWriter.WriteElementString("PositionFreeField3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT3", allFreeFields)));
			xmlTextWriter.WriteElementString("PositionFreeField4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT4", allFreeFields)));
			xmlTextWriter.WriteElementString("PositionFreeField5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT5", allFreeFields)));
			xmlTextWriter.WriteElementString("PositionFreeCheck1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN1", allFreeFields)));
			xmlTextWriter.WriteElementString("PositionFreeCheck2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN2", allFreeFields)));
			xmlTextWriter.WriteElementString("PositionFreeCheck3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN3", allFreeFields)));
			xmlTextWriter.WriteElementString("PositionFreeCheck4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN4", allFreeFields)));
			xmlTextWriter.WriteElementString("PositionFreeCheck5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN5", allFreeFields)));
			// Device flags query table DEVICE.
			xmlTextWriter.WriteElementString("DeviceFreeField1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT1", allFreeFields)));
			xmlTextWriter.WriteElementString("DeviceFreeField2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT2", allFreeFields)));
			xmlTextWriter.WriteElementString("DeviceFreeField3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT3", allFreeFields)));
			xmlTextWriter.WriteElementString("DeviceFreeField4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT4", allFreeFields)));
			xmlTextWriter.WriteElementString("DeviceFreeField5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT5", allFreeFields)));
			xmlTextWriter.WriteElementString("DeviceFreeCheck1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN1", allFreeFields)));
			xmlTextWriter.WriteElementString("DeviceFreeCheck2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN2", allFreeFields)));
			xmlTextWriter.WriteElementString("DeviceFreeCheck3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN3", allFreeFields)));
			xmlTextWriter.WriteElementString("DeviceFreeCheck4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN4", allFreeFields)));
			xmlTextWriter.WriteElementString("DeviceFreeCheck5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN5", allFreeFields)));
			// Function flags query table FUNC.
			xmlTextWriter.WriteElementString("FunctionFreeField1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT1", allFreeFields)));
			xmlTextWriter.WriteElementString("FunctionFreeField2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT2", allFreeFields)));
			xmlTextWriter.WriteElementString("FunctionFreeField3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT3", allFreeFields)));
			xmlTextWriter.WriteElementString("FunctionFreeField4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT4", allFreeFields)));
			xmlTextWriter.WriteElementString("FunctionFreeField5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT5", allFreeFields)));
			xmlTextWriter.WriteElementString("FunctionFreeCheck1Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN1", allFreeFields)));
			xmlTextWriter.WriteElementString("FunctionFreeCheck2Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN2", allFreeFields)));
			xmlTextWriter.WriteElementString("FunctionFreeCheck3Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN3", allFreeFields)));
			xmlTextWriter.WriteElementString("FunctionFreeCheck4Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN4", allFreeFields)));
			xmlTextWriter.WriteElementString("FunctionFreeCheck5Visible", XmlConvert.ToString(instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN5", allFreeFields)));
			// Closes the FreeFields root with an explicit end tag, never a self-closing one.
			xmlTextWriter.WriteFullEndElement();
			// The StringWriter now holds the whole document, declaration included, and its text is
			// returned.
			return stringWriter.ToString();
		}
		/// <summary>
		/// Builds a three-line message: a localized main text chosen by ErrorId, a detail line
		/// chosen by ErrorId and ExtraData, and a line with the raw codes. Example with the default
		/// texts: IPCE_COMM_ERROR and ExtraData 150 gives "Communication error.", then "Required
		/// communication port is occupied by another process", then "Error code :IPCE_COMM_ERROR.
		/// Extra code :150".
		/// </summary>
		internal static string CalibIntErrorMsg(CalibIntError error)
		{
			// Starts empty so that a later code path that finds no text still yields a valid, if
			// blank, line.
			string mainMessage = "";
			// Stays empty when ExtraData matches no case in the two detail switches, leaving a
			// blank second line in the result.
			string extraMessage = "";
			// Any exception during the lookups falls through to the catch below instead of
			// propagating to the caller.
			try
			{
				// Each case asks the language manager for a keyed text with a fallback string;
				// most keys follow the COMCONNECTERRnnn pattern, while the three note-length
				// errors use their enum name as the key.
				switch (error.ErrorId)
				{
					// Even the no-error case produces a full three-line message rather than an
					// empty string.
					case ErrorId.NO_ERROR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR001", "No error!");
						break;
					case ErrorId.CALIBINT_NO_RESPONSE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR002", "MailSlot: No answer from CalibInt.");
						break;
					case ErrorId.INVALID_DATA:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR003", "MailSlot: Invalid data.");
						break;
					case ErrorId.INVALID_HANDLE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR004", "MailSlot: Invalid handle.");
						break;
					case ErrorId.MEMORY_ERROR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR005", "MailSlot: Memory error.");
						break;
					case ErrorId.READ_ERROR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR006", "MailSlot: Read error.");
						break;
					case ErrorId.WRITE_ERROR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR007", "MailSlot: Write error");
						break;
					case ErrorId.CALIBINT_EXE_NOT_FOUND:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR008", "MailSlot: CalibInt not found.");
						break;
					case ErrorId.FLUKE_PORT:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR009", "Selected calibrator type is able to communicate only trough COM1 port.");
						break;
					case ErrorId.CONNECTION_ALREADY_OPEN:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR010", "CalibInt already started.");
						break;
					case ErrorId.CONNECTION_NOT_OPEN:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR011", "CalibInt driver is not started.");
						break;
					case ErrorId.REQUIRED_DRIVER_NOT_DEFINED:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR012", "Required driver is not defined in the system.");
						break;
					case ErrorId.SERIALPORT_INITIALIZATION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR013", "Serial port initialization failed.");
						break;
					case ErrorId.REQUIRED_DLL_NOT_FOUND:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR014", "Required dll cannot be found.");
						break;
					case ErrorId.INITIALIZATION_FUNCTION_MISSING:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR015", "Initialization function is missing from the dll.");
						break;
					case ErrorId.CLOSING_FUNCTION_MISSING:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR016", "Closing function is missing from the dll.");
						break;
					case ErrorId.DRIVER_FUNCTION_MISSING:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR017", "Driver control function is missing from the dll.");
						break;
					case ErrorId.TRANSFERRING_FUNCTION_MISSING:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR018", "Driver transfer function is missing from the dll.");
						break;
					case ErrorId.CALIBRATOR_NO_RESPONSE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR019", "No response from the calibrator.");
						break;
					case ErrorId.DRIVER_DOESNT_SUPPORT_CALIBRATOR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR020", "Required driver doesn't support a calibrator connected to the serial port.");
						break;
					case ErrorId.UNSUPPORTED_CALIBRATOR_VERSION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR021", "The driver doesn't support connected calibrator software version.");
						break;
					case ErrorId.INITIALIZATION_BCP_ERROR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR022", "BCP error during initialization.");
						break;
					case ErrorId.HARDWARE_ERROR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR023", "Hardware error. Make sure calibrator is connected.");
						break;
					case ErrorId.NO_QCAL_OPTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR024", "QCAL option is not installed on the calibrator.");
						break;
					case ErrorId.AUTODETECT_UNKNOWN_MODEL:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR025", "Autodetection failed, unknown calibrator model or calibrator not connected.");
						break;
					case ErrorId.IPCE_NODRV:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR026", "There is no driver running in required communication port.");
						break;
					case ErrorId.IPCE_CALIBOFF:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR027", "Calibrator is off or its type doesn't match the driver running in the communication port.");
						break;
					case ErrorId.IPCE_QRY_TIME_OUT:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR028", "Time-out occurred.");
						break;
					case ErrorId.IPCE_CALIB_ERROR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR029", "Error has been generated by calibrator.");
						break;
					case ErrorId.IPCE_DOWNLOAD_ACT:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR030", "Data downloading session is still active.");
						break;
					case ErrorId.IPCE_UPLOAD_ACT:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR031", "Data uploading session is still active.");
						break;
					case ErrorId.IPCE_UPLOAD_NO_DATA:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR032", "There is no data in the calibrator that can be uploaded.");
						break;
					case ErrorId.IPCE_WRONG_NUMBER_RESULT_POINTS:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR033", "Wrong number of result points has been read from the calibrator.");
						break;
					case ErrorId.IPCE_UNKNOWN_STATUS:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR034", "Calibrator is in unknown status. It has to be reset manually.");
						break;
					case ErrorId.IPCE_DATA_INTEGRITY:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR035", "Integrity of data being saved on the calibrator has been destroyed.");
						break;
					case ErrorId.IPCE_WRNG_CALIB:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR036", "The calibrator connected to the serial port does not match the driver.");
						break;
					case ErrorId.IPCE_UNEXPECTED_MSGE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR037", "Unexpected message arrived from calibrator.");
						break;
					case ErrorId.IPCE_COMM_ERROR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR038", "Communication error.");
						break;
					case ErrorId.IPCE_NON_DOCKING:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR039", "This is non-docking calibrator. No messages can be sent to it.");
						break;
					case ErrorId.IPCE_ONLINE_SETUP:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR040", "This error message informs that data for set-up of the calibrator are not correct.");
						break;
					case ErrorId.IPCE_WRONG_COMMPORT:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR041", "Wrong number of communication port. Contact the dealer.");
						break;
					case ErrorId.IPCE_DRVR_NOT_READY:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR042", "Driver is not ready yet. Some initialisation procedures are still active.");
						break;
					case ErrorId.IPCE_INIT_FAILED:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR043", "Initialisation phase failed.");
						break;
					case ErrorId.IPCE_DUT_UPLD:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR044", "Uploading of field-defined DUT is not supported.");
						break;
					case ErrorId.CALIBR_SUPPORTED_FUNCTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR045", "The calibrator does not support required function.");
						break;
					case ErrorId.SYSTEM_ERROR_ASCII_FILE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR046", "System error. Ascii file cannot be opened.");
						break;
					case ErrorId.MEMORY_ALREADY_OCCUPIED:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR047", "Required memory area is already occupied.");
						break;
					case ErrorId.CALIBR_NO_SPACE_FOR_DATA:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR048", "There is no space for data in the calibrator.");
						break;
					case ErrorId.CALIBR_IN_ERROR_STATE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR049", "Data for batch calibration cannot be transferred to the calibrator because it is found in error state.");
						break;
					case ErrorId.CALIBR_TRANSMISSION_ERROR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR050", "Transmission of data for batch calibration has been completed with an error.");
						break;
					case ErrorId.CALIBR_WRONG_DATA_SETTING:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR051", "Data settings are wrong.");
						break;
					case ErrorId.DATA_TRANSMISSION_ABORTED:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR052", "Data transfer to an instrument has been aborted by third-part software.");
						break;
					case ErrorId.CALIBR_MEMORY_HANDLE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR053", "Memory area handle cannot be obtained from the calibrator.");
						break;
					case ErrorId.MEM_AREA_CONTAINS_RESULTS:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR054", "The required memory area contains results of calibration.");
						break;
					case ErrorId.ERROR_LIMITS:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR055", "Procedure error limits cannot be sent to calibrator!");
						break;
					case ErrorId.ERROR_TRANSFER_FUNCTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR056", "Unknown transfer function is used in procedure.");
						break;
					case ErrorId.ERROR_INPUT_METHOD:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR057", "Unsupported input method in procedure.");
						break;
					case ErrorId.ERROR_OUTPUT_METHOD:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR058", "Unsupported output method in procedure.");
						break;
					case ErrorId.ERROR_QUANTITY:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR059", "Unsupported quantity used in procedure.");
						break;
					case ErrorId.ERROR_UNIT:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR060", "Unsupported unit used in procedure.");
						break;
					case ErrorId.ERROR_SENSOR:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR061", "Unsupported sensor used in procedure.");
						break;
					case ErrorId.ERROR_EXCEPTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR062", "Exception: AppDataConv conversions.");
						break;
					case ErrorId.ERROR_NO_DATA:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR063", "No results to receive. Instrument has no calibration results.");
						break;
					case ErrorId.ERROR_DETECT:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR064", "Calibrator detection works only with Contoso calibrators!");
						break;
					case ErrorId.ERROR_NO_TESTPOINTS:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR065", "No testpoints defined for instrument!");
						break;
					case ErrorId.ERROR_NO_OPTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR067", "Communication cancelled, no option installed!");
						break;
					case ErrorId.ERROR_DBOLE_EXCEPTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR068", "Database error!");
						break;
					case ErrorId.ERROR_POSID_CHARS:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR069", "Position ID contains illegal characters!");
						break;
					case ErrorId.ERROR_DEVID_CHARS:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR070", "Device ID contains illegal characters!");
						break;
					case ErrorId.ERROR_DATETIME:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR071", "Invalid Date/Time received from calibrator!");
						break;
					case ErrorId.ERROR_SET_RESET_POINT:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR072", "Illegal Set / Reset point value!");
						break;
					case ErrorId.ERROR_SCAN_HIGH_LOW:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR073", "Illegal Scan Hi / Lo limit!");
						break;
					case ErrorId.ERROR_NO_PROCEDURE_EXIST:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR074", "Procedure is missing, something has changed in position or device!");
						break;
					case ErrorId.CALIBR_SUPPORTED_SCALEFUNCTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR075", "The calibrator does not support Scale functions.");
						break;
					case ErrorId.OBJECT_CHECKED_OUT:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR076", "Another user has Checked Out the item your were about to Send/Receive. Please wait until the item is Checked In again.");
						break;
					case ErrorId.NO_WI_OPTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR077", "Instrument can not be received, because Weighing Instrument option is missing.");
						break;
					case ErrorId.ERROR_POSID_TOOLONG:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR079", "Position ID is longer than what the connected calibrator supports.");
						break;
					case ErrorId.ERROR_DEVID_TOOLONG:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR080", "Device ID is longer than what the connected calibrator supports.");
						break;
					case ErrorId.ERROR_POSID_MAXUNIQUEINDEX:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR081", "Max number (99) of unique shortened Position ID's is already used with the connected calibrator, the instrument cannot be sent.");
						break;
					case ErrorId.ERROR_DEVID_MAXUNIQUEINDEX:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR082", "Max number (99) of unique shortened Device ID's is already used with the connected calibrator, the instrument cannot be sent.");
						break;
					case ErrorId.ERROR_POSID_LEADINGSPACE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR083", "The connected calibrator does not support spaces in the beginning of the Position ID.");
						break;
					case ErrorId.ERROR_DEVID_LEADINGSPACE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR084", "The connected calibrator does not support spaces in the beginning of the Device ID.");
						break;
					case ErrorId.ERROR_POSID_TRAILINGSPACE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR085", "The connected calibrator does not support spaces in the end of the Position ID.");
						break;
					case ErrorId.ERROR_DEVID_TRAILINGSPACE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR086", "The connected calibrator does not support spaces in the end of the Device ID.");
						break;
					case ErrorId.ERROR_REFERENCESIDE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR087", "The 'Error Limits Calculated from' setting is not supported by this calibrator.");
						break;
					case ErrorId.ERROR_CONTACT_TYPE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR088", "The selected Contact Type is not supported by this calibrator.");
						break;
					case ErrorId.ERROR_COMBINED_ERROR_LIMITS:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR089", "Combined Error Limits are not supported by this calibrator.");
						break;
					case ErrorId.ERROR_RJ_MODE:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR090", "The selected RJ Mode is not supported by this calibrator.");
						break;
					case ErrorId.ERROR_SET_ACTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR091", "The selected Set Action is not supported by this calibrator.");
						break;
					case ErrorId.NO_MAINTENANCE_OPTION:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR092", "Receiving Instrument failed. Maintenance Inspection option is missing.");
						break;
					case ErrorId.ERROR_BEFORE_CAL_NOTE_TOOLONG:
						// These three errors are keyed by their enum names instead of a
						// COMCONNECTERR number, so translations must be added under those names.
						mainMessage = LangMan.GetuniversalText("ERROR_BEFORE_CAL_NOTE_TOOLONG", "Before Calibration Note is too long, max 512 characters are supported.");
						break;
					case ErrorId.ERROR_ADJUSTMENT_NOTE_TOOLONG:
						mainMessage = LangMan.GetuniversalText("ERROR_ADJUSTMENT_NOTE_TOOLONG", "Adjustment Note is too long, max 512 characters are supported.");
						break;
					case ErrorId.ERROR_AFTER_CAL_NOTE_TOOLONG:
						mainMessage = LangMan.GetuniversalText("ERROR_AFTER_CAL_NOTE_TOOLONG", "After Calibration Note is too long, max 512 characters are supported.");
						break;
					// Any ErrorId without its own case, including numeric values not defined in
					// the enum, falls back to COMCONNECTERR066.
					default:
						mainMessage = LangMan.GetuniversalText("COMCONNECTERR066", "Unknown error occurred.");
						break;
				}
				// The same ErrorId is switched on again to pick the detail line; the first switch
				// only set the main message.
				ErrorId errorId = error.ErrorId;
				// For communication errors ExtraData is a driver code: 1 or 150 to 156. Any other
				// value leaves the detail line empty.
				if (errorId == ErrorId.IPCE_COMM_ERROR)
				{
					switch (error.ExtraData)
					{
						case 1:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERREXT1", "Error occurred while system call has been executed");
							break;
						case 150:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERREXT2", "Required communication port is occupied by another process");
							break;
						case 151:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERREXT3", "The EOF has been received. Communication with calibrator is terminated. Reset the driver");
							break;
						case 152:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERREXT4", "Unrecoverable time-out occurred while driver was trying to send a message");
							break;
						case 153:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERREXT5", "Message cannot be sent because of incorrect check-sum. NAKs exceed allowed limit");
							break;
						case 154:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERREXT6", "Driver cannot reconise protocol-belonging messages' frame");
							break;
						case 155:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERREXT7", "Incoming message exceeds the lenght of the input buffer");
							break;
						case 156:
							// Only code 156 appends the error's own ExtraMessage, after the
							// localized prefix and with no separator between them.
							extraMessage = LangMan.GetuniversalText("COMCONNECTERREXT8", "Message with unreconised ID came from the calibrator :") + error.ExtraMessage;
							break;
					}
				}
				else if (errorId == ErrorId.CALIBR_SUPPORTED_FUNCTION || errorId == ErrorId.CALIBR_WRONG_DATA_SETTING || errorId == ErrorId.DATA_TRANSMISSION_ABORTED)
				{
					// Values outside 0 to 44 match no case and leave the detail line empty.
					switch (error.ExtraData)
					{
						case 0:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON001", "Calibrator doesn't support two measurement modules on output.");
							break;
						case 1:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON002", "Transfer function is not supported.");
							break;
						case 2:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON003", "Input quantity type is not supported.");
							break;
						case 3:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON004", "Input quantity category is not supported.");
							break;
						case 4:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON005", "Input measurement unit is not supported.");
							break;
						case 5:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON006", "Output quantity type is not supported.");
							break;
						case 6:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON007", "Output quantity category is not supported.");
							break;
						case 7:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON008", "Output measurement unit is not supported.");
							break;
						case 8:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON009", "Calibration mode is not supported.");
							break;
						case 9:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON010", "Data recording method for input is not supported.");
							break;
						case 10:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON011", "Data recording method for output is not supported.");
							break;
						case 11:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON012", "Loop-power option is not supported.");
							break;
						case 12:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON013", "S/N Of external measurement module is missing.");
							break;
						case 13:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON014", "Input quantity is out of allowed span.");
							break;
						case 14:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON015", "Output quantity is out of allowed span.");
							break;
						case 15:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON016", "Wrong data in calibration strategy.");
							break;
						case 16:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON017", "Temperature scale is not supported.");
							break;
						case 17:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON018", "Type of temperature sensor is wrong.");
							break;
						case 18:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON019", "Code of cold junction is wrong.");
							break;
						case 19:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON020", "Calibration error is calculated on wrong side of a DUT.");
							break;
						case 20:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON021", "Reference value for calculation of calibration error is not supported.");
							break;
						case 21:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON022", "The value of dwell is zero.");
							break;
						case 22:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON023", "Wrong number of wires on DUT input.");
							break;
						case 23:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON024", "Wrong number of wires on DUT output.");
							break;
						case 24:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON025", "Required configuration of DUT is not supported by the calibrator. Check the manual of the calibrator.");
							break;
						case 25:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON026", "Incorrect data for actuating and deactuating points of a switch.");
							break;
						case 26:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON027", "Incorrect code of frequency wave form.");
							break;
						case 27:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON028", "Incorrect value of frequency trigger level.");
							break;
						case 28:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON029", "Incorrect value of frequency amplitude.");
							break;
						case 29:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON030", "Incorrect value of travel time for non-pressure switches.");
							break;
						case 30:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON031", "Wrong code of external pressure module.");
							break;
						case 31:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON032", "Required measurement module is not installed.");
							break;
						case 32:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON033", "Both input modules are same.");
							break;
						case 33:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON034", "First input module is same like output one.");
							break;
						case 34:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON035", "Second input module is same like output one.");
							break;
						case 35:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON036", "Combination of quantities and data entering methods on input and output is not allowed by the current version of calibrator.");
							break;
						case 36:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON037", "Fields PosID and DevId are empty.");
							break;
						case 37:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON038", "Set of calibration points is not suitable for the calibrator.");
							break;
						case 38:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON039", "Temperature scales defined for input, output or reference sensor are not equal.");
							break;
						case 39:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON040", "HART communication is not supported.");
							break;
						case 40:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON041", "Incorrect span or distribution of calibration points.");
							break;
						case 41:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON042", "Units of loop-power value are not supported.");
							break;
						case 42:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON043", "Value of sensor supply power is out of allowed range.");
							break;
						case 43:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON044", "Foundation fieldbus H1 communication is not supported.");
							break;
						case 44:
							extraMessage = LangMan.GetuniversalText("COMCONNECTERRREASON045", "Profibus PA communication is not supported.");
							break;
					}
				}
				else
				{
					// Every other error passes its own ExtraMessage through unchanged; if it is
					// null, the concatenation below treats it as empty text.
					extraMessage = error.ExtraMessage;
				}
				// Enum ToString gives the member name, or the plain number for an undefined value;
				// lines are separated by CR LF.
				return mainMessage + "\r\n" + extraMessage + "\r\nError code :" + error.ErrorId.ToString() + ". Extra code :" + error.ExtraData.ToString();
			}
			catch
			{
				// The fallback text is whatever CalibIntError.ToString returns; the localized text
				// and the codes built above are discarded.
				return error.ToString();
			}
		}
		/// <summary>
		/// Returns the latest CalnTime across all repeats of the event. Example: repeats at 09:00
		/// and 10:00 give 10:00.
		/// </summary>
		internal static DateTime GetMostRecentCalibrationTime(EventResult eventResult)
		{
			// DateTime.MinValue is both the starting point and the result when Repeats is empty,
			// so callers see MinValue when there are no repeats.
			DateTime t = DateTime.MinValue;
			foreach (CalnRepeatResult repeat in eventResult.Repeats)
			{
				// Strict greater-than keeps the first of several equal times.
				if (repeat.CalnTime > t)
				{
					t = repeat.CalnTime;
				}
			}
			return t;
		}
		/// <summary>
		/// Collects each distinct calibrator ID used by any result point of any repeat, in
		/// first-seen order. The branch depends only on the event's function type, so every repeat
		/// takes the same branch; a function that is none of the three kinds gives an empty list.
		/// </summary>
		internal static IEnumerable<CalibratorID> ListCalibrators(EventResult eventResult)
		{
			List<CalibratorID> calibratorIDs = new List<CalibratorID>();
			foreach (CalnRepeatResult repeat in eventResult.Repeats)
			{
				// Conventional functions are tested before switch and scale, so a function that
				// reports more than one kind is handled as the first kind that matches.
				if (eventResult.InstruFunction.IsConventional())
				{
					// The typed foreach casts each point to ResultPointXmtr, so a point of another
					// type throws InvalidCastException.
					foreach (ResultPointXmtr resultPoint in repeat.ResultPoints)
					{
						// Both the input and the output side of every point contribute their
						// calibrator IDs.
						AddIfNotExists(calibratorIDs, resultPoint.InputVar.CalibratorID);
						AddIfNotExists(calibratorIDs, resultPoint.OutputVar.CalibratorID);
					}
				}
				else if (eventResult.InstruFunction.IsSwitch())
				{
					// For switch functions the points are cast to ResultPointSwitch; IDs come from
					// the set and reset points instead of input and output.
					foreach (ResultPointSwitch switchPoint in repeat.ResultPoints)
					{
						// Set-point calibrators are added before reset-point ones, which fixes
						// their order in the result.
						AddIfNotExists(calibratorIDs, switchPoint.SetPoint.CalibratorID);
						AddIfNotExists(calibratorIDs, switchPoint.ResetPoint.CalibratorID);
					}
				}
				else if (eventResult.InstruFunction.IsScale())
				{
					// Scale points are cast to ResultPointScale and, like conventional ones, give
					// their input and output calibrators.
					foreach (ResultPointScale scalePoint in repeat.ResultPoints)
					{
						AddIfNotExists(calibratorIDs, scalePoint.InputVar.CalibratorID);
						AddIfNotExists(calibratorIDs, scalePoint.OutputVar.CalibratorID);
					}
				}
			}
			// The concrete List is returned through IEnumerable, and a new list is built on each
			// call.
			return calibratorIDs;
		}
		/// <summary>
		/// Appends each element of cids that the list does not already contain, keeping first-seen
		/// order. The typed foreach casts each element to CalibratorID, and Contains decides
		/// duplicates through CalibratorID's Equals.
		/// </summary>
		private static void AddIfNotExists(List<CalibratorID> list, IEnumerable cids)
		{
			foreach (CalibratorID cid in cids)
			{
				// Contains scans the whole list linearly, so the total cost grows with the square
				// of the number of distinct IDs.
				if (!list.Contains(cid))
				{
					list.Add(cid);
				}
			}
		}
		/// <summary>
		/// Plain accessor over _receiving: nothing in this class sets it, and the value is shared
		/// by every caller in the process.
		/// </summary>
		internal static bool IsReceiving
		{
			get
			{
				return _receiving;
			}
			set
			{
				_receiving = value;
			}
		}
		/// <summary>
		/// Plain accessor over _sending, independent of IsReceiving; both flags can be true at the
		/// same time because nothing here ties them together.
		/// </summary>
		internal static bool IsSending
		{
			get
			{
				return _sending;
			}
			set
			{
				_sending = value;
			}
		}
	}
}
