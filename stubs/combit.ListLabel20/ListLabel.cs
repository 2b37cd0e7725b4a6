// Stand-in for combit.ListLabel20, the commercial report renderer that 014_EvdeVo and 042_LanviDor
// print and design their reports with. The renderer can't be had here and is not rebuilt: this
// stand-in only keeps what the forms hand to it. Print and Design raise DefineVariables and
// DefineFields so that the forms define their variables and fields into Variables and Fields, the
// Core calls keep the options and parameters set, and nothing is drawn, shown or written.
// Only the members that the forms call are here, written from their calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;

namespace combit.ListLabel20
{
	public enum LlFieldType
	{
		Text = 1,
		String = Text,
		Numeric = 2,
		Boolean = 3,
		Date = 4,
		DateTime = 5,
		Date_OLE = 6,
		Drawing_hEMeta = 536870918
	}

	[Flags]
	public enum LlProject
	{
		Label = 1,
		LL_PROJECT_LABEL = Label,
		List = 2,
		LL_PROJECT_LIST = List,
		LL_FIXEDNAME = 16384,
		FileAlsoNew = 32768
	}

	public enum LlOption
	{
		SortVariables = 9,
		LL_OPTION_SORTVARIABLES = SortVariables,
		LL_OPTION_DISABLESAVEDATE = 47,
		LL_OPTION_CODEPAGE = 65
	}

	public enum LlPrintOption
	{
		PrintDlgDest = 13,
		LL_PRNOPT_BOXTYPE = 14
	}

	public enum LlPrintOptionString
	{
		Export = 2,
		LL_PRNSTR_EXPORT_TYPE = Export
	}

	public enum LlExtensionType
	{
		Export = 1,
		LL_PROJECT_EXPORT = Export
	}

	public enum LlPrintMode
	{
		Preview = 512,
		LL_PRINT_PREVIEW = Preview,
		Export = 2048,
		LL_PRINT_EXPORT = Export
	}

	public enum LlBoxType
	{
		NormalWait = 2,
		LL_BOXTYPE_NORMALWAIT = NormalWait
	}

	public enum LlDesignerAction
	{
		ExtFileOpen = 514,
		ExtFileSave = 515,
		LL_DESIGNER_ACTION_OBJECT_CUT = 516,
		LL_DESIGNER_ACTION_OBJECT_PASTE = 517
	}

	public enum LlUnits
	{
		SysDefault = 0
	}

	public static class Constants
	{
		/// <summary>Returned by LlPrintFields when the current record is to be printed again on a new page.</summary>
		public const int LL_WRN_REPEAT_DATA = -998;
	}

	public class ListLabelException : Exception
	{
		public ListLabelException(string message) : base(message)
		{
		}
	}

	/// <summary>The user stopped the job in the progress box.</summary>
	public class LL_User_Aborted_Exception : ListLabelException
	{
		public LL_User_Aborted_Exception() : base("The print job was aborted by the user.")
		{
		}
	}

	/// <summary>The project holds no table object for the fields.</summary>
	public class LL_No_TableObject_Exception : ListLabelException
	{
		public LL_No_TableObject_Exception() : base("The project holds no table object.")
		{
		}
	}

	public class DefineElementsEventArgs : EventArgs
	{
		public DefineElementsEventArgs(object userData, bool isDesignMode)
			: this(userData, isDesignMode, 0, false, false)
		{
		}

		public DefineElementsEventArgs(object userData, bool isDesignMode, int progressPercent, bool isLastRecord, bool flag)
		{
			UserData = userData;
			IsDesignMode = isDesignMode;
			ProgressPercent = progressPercent;
			IsLastRecord = isLastRecord;
		}

		public object UserData { get; private set; }
		public bool IsDesignMode { get; private set; }
		public int ProgressPercent { get; set; }
		public bool IsLastRecord { get; set; }
	}

	/// <summary>A named value defined for a project: a variable or a field.</summary>
	public abstract class DataElement
	{
		protected DataElement(string name, object value, LlFieldType fieldType)
		{
			Name = name;
			Value = value;
			FieldType = fieldType;
		}

		public string Name { get; private set; }
		public object Value { get; internal set; }
		public LlFieldType FieldType { get; internal set; }

		public override string ToString()
		{
			return Value == null ? "" : Value.ToString();
		}
	}

	public sealed class Variable : DataElement
	{
		internal Variable(string name, object contents, LlFieldType fieldType) : base(name, contents, fieldType)
		{
		}
	}

	public sealed class Field : DataElement
	{
		internal Field(string name, object contents, LlFieldType fieldType) : base(name, contents, fieldType)
		{
		}
	}

	/// <summary>Elements by name, in the order first added; adding a name again replaces its value.</summary>
	public abstract class DataElementCollection<T> : IEnumerable<T> where T : DataElement
	{
		private readonly List<T> _items = new List<T>();
		private readonly Dictionary<string, T> _byName = new Dictionary<string, T>(StringComparer.OrdinalIgnoreCase);

		protected DataElementCollection(ListLabel owner)
		{
		}

		public int Count { get { return _items.Count; } }

		public T this[string name]
		{
			get
			{
				T item;
				return _byName.TryGetValue(name, out item) ? item : null;
			}
		}

		public void Add(string name, object contents)
		{
			Add(name, contents, TypeOf(contents));
		}

		public void Add(string name, object contents, LlFieldType fieldType)
		{
			Set(name, contents, fieldType);
		}

		public void AddFromHandle(string name, IntPtr handle, LlFieldType fieldType)
		{
			Set(name, handle, fieldType);
		}

		public void Clear()
		{
			_items.Clear();
			_byName.Clear();
		}

		public IEnumerator<T> GetEnumerator()
		{
			return _items.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return GetEnumerator();
		}

		protected abstract T Create(string name, object contents, LlFieldType fieldType);

		private T Set(string name, object contents, LlFieldType fieldType)
		{
			if (string.IsNullOrEmpty(name))
				throw new ArgumentException("An element needs a name.", "name");
			T item;
			if (_byName.TryGetValue(name, out item))
			{
				item.Value = contents;
				item.FieldType = fieldType;
			}
			else
			{
				item = Create(name, contents, fieldType);
				_items.Add(item);
				_byName.Add(name, item);
			}
			return item;
		}

		private static LlFieldType TypeOf(object contents)
		{
			if (contents is bool)
				return LlFieldType.Boolean;
			if (contents is DateTime)
				return LlFieldType.Date;
			if (contents is sbyte || contents is byte || contents is short || contents is ushort || contents is int || contents is uint
				|| contents is long || contents is ulong || contents is float || contents is double || contents is decimal)
				return LlFieldType.Numeric;
			return LlFieldType.Text;
		}
	}

	public sealed class VariableCollection : DataElementCollection<Variable>
	{
		public VariableCollection(ListLabel owner) : base(owner)
		{
		}

		protected override Variable Create(string name, object contents, LlFieldType fieldType)
		{
			return new Variable(name, contents, fieldType);
		}
	}

	public sealed class FieldCollection : DataElementCollection<Field>
	{
		public FieldCollection(ListLabel owner) : base(owner)
		{
		}

		protected override Field Create(string name, object contents, LlFieldType fieldType)
		{
			return new Field(name, contents, fieldType);
		}
	}

	public sealed class DesignerWorkspace
	{
		private readonly List<LlDesignerAction> _prohibitedActions = new List<LlDesignerAction>();

		public List<LlDesignerAction> ProhibitedActions { get { return _prohibitedActions; } }
	}

	/// <summary>
	/// The print job calls. A job runs from LlPrintWithBoxStart to LlPrintEnd; nothing is rendered, set
	/// or shown: the calls check that a job runs where one must, and the project text is kept so that
	/// LlPrintIsVariableUsed can answer.
	/// </summary>
	public sealed class LlCore
	{
		private string _projectText = "";
		// True from LlPrintWithBoxStart until LlPrintEnd.
		private bool _printing;

		internal LlCore()
		{
		}

		public int LlSetOption(LlOption option, int value)
		{
			return 0;
		}

		public int LlXSetParameter(LlExtensionType extensionType, string extensionName, string key, string value)
		{
			return 0;
		}

		public int LlPrintWithBoxStart(LlProject project, string projectFile, LlPrintMode printMode, LlBoxType boxType, IntPtr parentWindow, string title)
		{
			if (_printing)
				throw new ListLabelException("A print job is already running.");
			if (!File.Exists(projectFile))
				throw new FileNotFoundException("The project file was not found.", projectFile);
			_projectText = File.ReadAllText(projectFile);
			_printing = true;
			return 0;
		}

		public int LlPrintOptionsDialog(IntPtr parentWindow, string text)
		{
			CheckPrinting();
			return 0;
		}

		public int LlPrintSetOptionString(LlPrintOptionString option, string value)
		{
			return 0;
		}

		public int LlPrintGetOption(LlPrintOption option)
		{
			CheckPrinting();
			return 0;
		}

		/// <summary>Whether the project text of the running job names the variable.</summary>
		public bool LlPrintIsVariableUsed(string name)
		{
			CheckPrinting();
			return _projectText.IndexOf(name, StringComparison.OrdinalIgnoreCase) >= 0;
		}

		public int LlPrintEnableObject(string objectName, bool enable)
		{
			CheckPrinting();
			return 0;
		}

		/// <summary>Enables or disables all objects, as LlPrintEnableObject("", enable).</summary>
		public int LlPrintEnableObject(bool enable)
		{
			return LlPrintEnableObject("", enable);
		}

		public int LlPrint()
		{
			CheckPrinting();
			return 0;
		}

		public int LlPrintFields()
		{
			CheckPrinting();
			return 0;
		}

		public int LlPrintFieldsEnd()
		{
			CheckPrinting();
			return 0;
		}

		public int LlPrintSetBoxText(string text, int percent)
		{
			CheckPrinting();
			return 0;
		}

		public int LlPrintResetProjectState()
		{
			CheckPrinting();
			return 0;
		}

		public int LlPrintEnd(int pages = 0)
		{
			_printing = false;
			return 0;
		}

		/// <summary>No preview is made, so there is nothing to show.</summary>
		public int LlPreviewDisplay(string projectFile, string path, IntPtr parentWindow)
		{
			return 0;
		}

		/// <summary>No preview is made, so there are no preview files to delete.</summary>
		public int LlPreviewDeleteFiles(string projectFile, string path)
		{
			return 0;
		}

		/// <summary>No designer is had: the project file stays as it is.</summary>
		public int LlDefineLayout(IntPtr parentWindow, string title, LlProject project, string projectFile)
		{
			return 0;
		}

		private void CheckPrinting()
		{
			if (!_printing)
				throw new ListLabelException("No print job is running.");
		}
	}

	public class ListLabel : Component
	{
		private readonly VariableCollection _variables;
		private readonly FieldCollection _fields;
		private readonly LlCore _core = new LlCore();
		private readonly DesignerWorkspace _designerWorkspace = new DesignerWorkspace();

		public ListLabel()
		{
			_variables = new VariableCollection(this);
			_fields = new FieldCollection(this);
		}

		public ListLabel(IContainer container) : this()
		{
			if (container != null)
				container.Add(this);
		}

		public event EventHandler<DefineElementsEventArgs> DefineVariables;
		public event EventHandler<DefineElementsEventArgs> DefineFields;

		public VariableCollection Variables { get { return _variables; } }
		public FieldCollection Fields { get { return _fields; } }
		public LlCore Core { get { return _core; } }
		public DesignerWorkspace DesignerWorkspace { get { return _designerWorkspace; } }

		public Stream AutoPrinterSettingsStream { get; set; }
		public Stream AutoProjectStream { get; set; }
		public bool CompressStorage { get; set; }
		public string DebugLogFilePath { get; set; }
		public bool DrilldownAvailable { get; set; }
		public int EMFResolution { get; set; }
		public string LicensingInfo { get; set; }
		public char LockNextChar { get; set; }
		public int MaxRTFVersion { get; set; }
		public bool NewDataBindingMode { get; set; }
		public char PhantomSpace { get; set; }
		public object PreviewControl { get; set; }
		public LlUnits Unit { get; set; }
		public bool UseHardwareCopiesForLabels { get; set; }
		public bool UseTableSchemaForDesignMode { get; set; }

		/// <summary>
		/// Runs a job over the records that the DefineVariables (and, for a list, DefineFields) handlers
		/// give, one record per call, until a handler sets IsLastRecord.
		/// </summary>
		public void Print(object userData, LlProject project, string projectFile, bool showFileSelect, LlPrintMode printMode,
			LlBoxType boxType, IntPtr parentWindow, string title, bool showPrintOptions, string tempPath)
		{
			_core.LlPrintWithBoxStart(project, projectFile, printMode, boxType, parentWindow, title);
			try
			{
				if (showPrintOptions)
					_core.LlPrintOptionsDialog(parentWindow, "");
				DefineElementsEventArgs e = new DefineElementsEventArgs(userData, false);
				do
				{
					OnDefineVariables(e);
					if ((project & LlProject.List) == LlProject.List)
					{
						OnDefineFields(e);
						_core.LlPrintFields();
					}
					_core.LlPrint();
				} while (!e.IsLastRecord && DefineVariables != null);
			}
			finally
			{
				_core.LlPrintEnd(0);
			}
		}

		/// <summary>Lets the handlers define their variables and fields in design mode; no designer is had.</summary>
		public void Design(object userData, IntPtr parentWindow, string title, LlProject project, string projectFile, bool showFileSelect)
		{
			DefineElementsEventArgs e = new DefineElementsEventArgs(userData, true);
			OnDefineVariables(e);
			if ((project & LlProject.List) == LlProject.List)
				OnDefineFields(e);
			_core.LlDefineLayout(parentWindow, title, project, projectFile);
		}

		protected virtual void OnDefineVariables(DefineElementsEventArgs e)
		{
			EventHandler<DefineElementsEventArgs> handler = DefineVariables;
			if (handler != null)
				handler(this, e);
		}

		protected virtual void OnDefineFields(DefineElementsEventArgs e)
		{
			EventHandler<DefineElementsEventArgs> handler = DefineFields;
			if (handler != null)
				handler(this, e);
		}
	}
}
