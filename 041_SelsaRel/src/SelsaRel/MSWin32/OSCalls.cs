using System;

using System.IO;
using System.Runtime.InteropServices;


namespace SelsaRel.MSWin32
{
	/// <summary>
	/// Even though the operating system is a <c>MS/Windows</c> family, it is easier invoke operating system services
	/// from wrappers found in e.g. C++, Pascal, Basic, etc. rather than from within
	/// the C# Framework. Anyway, very few C# Framework calls have been found
	/// to suffice. They are all collected in this class.
	/// </summary>
	internal class OSCalls
	{
		/// <summary>
		/// Field order and types follow the native SECURITY_ATTRIBUTES layout, so they must not be
		/// reordered.
		/// </summary>
		private struct SecAtribs
		{
			private uint     nLength; 
			private unsafe void *     lpSecurityDescriptor; 
			private  bool     bInheritHandle; 

			public unsafe SecAtribs(bool handleInherit) 
			{ 
				// The length is left at 0, not the struct size, and the security descriptor is
				// null.
				nLength = 0; 
				lpSecurityDescriptor = null; 
				bInheritHandle = handleInherit; 
			} 
		} 

		/// <summary>
		/// Wraps <c>kernel32.dll.CreateFile.</c> Entry will allways be <c>CreateFile.</c>
		/// </summary>
		/// <param name="lpFileName">Item to open, for example a file or a communication resource.</param>
		/// <param name="dwDesiredAccess"><see cref="System.IO.FileAccess"/></param>
		/// <param name="dwShareMode"><see cref="System.IO.FileShare"/></param>
		/// <param name="lpSecurityAttributes"><see cref="OSCalls.SecAtribs"/></param>
		/// <param name="dwCreationDistribution"><see cref="System.IO.FileMode"/></param>
		/// <param name="dwFlagsAndAttributes"><see cref="System.IO.FileAttributes"/></param>
		/// <param name="hTemplateFile">Must be Zero</param>
		/// <returns>Handle to object if succes</returns>
		[DllImport("kernel32.dll")]
		private static extern IntPtr  CreateFile(
				string lpFileName, 
				uint dwDesiredAccess,
				uint dwShareMode, 
				ref SecAtribs lpSecurityAttributes, 
				uint dwCreationDistribution, 
				uint dwFlagsAndAttributes, 
				IntPtr hTemplateFile ); 

		/// <summary>
		/// Wraps <c>kernel32.dll.CreateFile</c>
		/// </summary>
		/// <param name="fileName"><see cref="CreateFile"/></param>
		/// <param name="modeAccess"><see cref="CreateFile"/></param>
		/// <param name="modeShare"><see cref="CreateFile"/></param>
		/// <param name="modeFile"><see cref="CreateFile"/></param>
		/// <returns>Handle to object if succes</returns>
		unsafe public static IntPtr  CreateFile(
				string fileName, 
				FileAccess modeAccess,
				FileShare modeShare, 
				FileMode modeFile ) 
		{ 
			SecAtribs sAtribs = new SecAtribs(false); 
			// The FileAccess, FileShare and FileMode values are cast straight to the native flags.
			// No attributes and no template file are passed, and the handle is inherited by no
			// child process. A failed open is reported in the returned handle and is not checked
			// here.
			return CreateFile(
						fileName, 
						(uint)modeAccess, 
						(uint)modeShare, 
						ref sAtribs, 
						(uint)modeFile, 
						0, // No attributes
						new IntPtr(0)
					);
		}
	}
}
