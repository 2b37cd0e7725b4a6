/*
 * Defines an exception base that carries an error code, a system error number and extra error
 * text, plus subclasses that name specific failures. The zero-denominator cases derive from
 * EDenominatorIsZero, so one catch clause for that type handles any of them.
 */
using System;

namespace ValtaRa.Exceptions
{
	[Serializable]public class EDorvelin : ApplicationException
	{
		[CLSCompliant(false)]protected ErrCodes _exptnID;

		// Kod na systemnata gryshka
		[CLSCompliant(false)]protected long _sysError;

		[CLSCompliant(false)]protected string _errData;

		// Konstruktor s posocheni argyment
		public EDorvelin(ErrCodes errCode, string errData) : base("Error: " + errCode.ToString() + "\n" + errData)
		{
			// The code-taking constructors start _sysError at 0; a caller with a system error
			// number sets SysError after construction.
			_exptnID = errCode;
			_sysError = 0;
			_errData = errData;
		}

		// Kostruktor s kod na greshkata
		public EDorvelin(ErrCodes errCode) : base("Error: " + errCode.ToString())
		{
			_exptnID = errCode;
			_sysError = 0;
			_errData = "";
		}

		/// <summary>
		/// Unlike the other code-taking constructors, this one leaves _errData null, so ErrData
		/// returns null rather than empty text.
		/// </summary>
		public EDorvelin(ErrCodes errCode, Exception innerExcpn) : base("Error no " + errCode.ToString(), innerExcpn)
		{
			_exptnID = errCode;
			_sysError = 0;
		}

		public EDorvelin(string errMsge) : base(errMsge)
		{
		}

		/// <summary>
		/// Here and in the string constructor, _exptnID keeps the ErrCodes default of 0 and
		/// _errData stays null.
		/// </summary>
		public EDorvelin()
		{
		}

		/// <summary>
		/// Kod na icklyuchitelnata situaciqq
		/// </summary>
		public ErrCodes ExptnID
		{
			get { return _exptnID; }
			set { _exptnID = value; }
		}

		/// <summary>
		/// Kod na Sistemnata greshka, ako ima takawa.
		/// </summary>
		public long SysError
		{
			get { return _sysError; }
			set { _sysError = value; }
		}

		/// <summary>
		/// Dopylnitelno otkritite danni po wyprosa.
		/// </summary>
		public string ErrData
		{
			get { return _errData; }
			set { _errData = value; }
		}
	}

	[Serializable]
	public class EDenominatorIsZero : EDorvelin	// DenominatorIsZero
	{
		/// <summary>
		/// These parameterless subclasses pass no message, so ApplicationException supplies its
		/// default text and ExptnID keeps its default value.
		/// </summary>
		public EDenominatorIsZero() {}
	}

	[Serializable]
	public class ENoDeviceOnPosition : EDorvelin	// NoDeviceOnPosition
	{
		public ENoDeviceOnPosition() {}
	}

	[Serializable]
	public class EDontCareErrLimits : EDorvelin	// DontCareErrLimits
	{
		public EDontCareErrLimits() {}
	}

	[Serializable]
	public class ENoInstruFunDefined : EDorvelin	// NoInstruFunDefined
	{
		public ENoInstruFunDefined() {}
	}

	[Serializable]
	public class ENoCalnProcDefined : EDorvelin	// NoCalnProcDefined
	{
		public ENoCalnProcDefined() {}
	}

	[Serializable]
	public class ENoCalnResults : EDorvelin	// NoCalnResults
	{
		public ENoCalnResults() {}
	}

	[Serializable]
	public class EUnknownFunction : EDorvelin
	{
		/// <summary>
		/// The function code appears both in the message and, as text, in ErrData; ExptnID is left
		/// at its default.
		/// </summary>
		public EUnknownFunction(int funCode)
			: base(String.Format("Instrument function code = {0} doesn’t exist in the database.", funCode))
		{ _errData = funCode.ToString(); }
	}

	[Serializable]
	public class EErrCalcnSpanLenZero : EDenominatorIsZero
	{
		public EErrCalcnSpanLenZero() {}
	}

	[Serializable]
	public class EErrCalcnZeroReading : EDenominatorIsZero
	{
		public EErrCalcnZeroReading() {}
	}

	[Serializable]
	public class EErrCalcnZeroRate : EDenominatorIsZero
	{
		public EErrCalcnZeroRate() {}
	}
}
