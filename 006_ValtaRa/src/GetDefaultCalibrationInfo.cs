/*
 * Holds a function, a procedure and an abbreviation string, set once by the three-argument
 * constructor and read back through getters; the parameterless constructor leaves all three null.
 */
namespace ValtaRa
{
	public class GetDefaultCalibrationInfo
	{
		string _function;
		string _procedure;
		string _funcabbr;

		public GetDefaultCalibrationInfo()
		{
		}

		public GetDefaultCalibrationInfo(string function, string procedure, string funcabbr)
		{
			_function = function;
			_procedure = procedure;
			_funcabbr = funcabbr;
		}

		public string getFunction()
		{
			return _function;
		}

		public string getFuncAbbr()
		{
			return _funcabbr;
		}

		public string getProcedure()
		{
			return _procedure;
		}
	}
}
