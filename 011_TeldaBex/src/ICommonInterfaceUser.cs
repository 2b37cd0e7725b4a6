using System;

using ValtaRa;

using ValleRo;

namespace TeldaBex
{
	/// <summary>
	/// Interface to be used when Common Interface is used
	/// </summary>
	public interface ICommonInterfaceUser
	{
		/// <summary>
		/// Action when sending starts
		/// </summary>
		void CommonInterface_StartSending();

		/// <summary>
		/// Send status notification
		/// </summary>
		/// <param name="calnProcedure">Currently sending Calibration procedure</param>
		/// <param name="index">Currently sending line of procedure</param>
		/// <param name="success">Has line been handled OK</param>
		void CommonInterface_SendStatus(CalnProcedure calnProcedure, int index, bool success);

		/// <summary>
		/// Action when receiving starts
		/// </summary>
		void CommonInterface_StartReceiving();

		/// <summary>
		/// Receive status notification
		/// </summary>
		/// <param name="eventResult">Currently received cal-result</param>
		/// <param name="index">Currently receiving line of result</param>
		/// <param name="success">Has result been handled OK</param>
		void CommonInterface_ReceiveStatus(EventResult eventResult, int index, bool success);


		/// <summary>
		/// Action when comm ends
		/// </summary>
		void CommonInterface_EndProcess();

		/// <summary>
		/// Shows BxMessageBox
		/// </summary>
		System.Windows.Forms.DialogResult ShowBxMessageBox(string caption);

		/// <summary>
		/// Shows MessageBox in calibrator environment
		/// </summary>
		System.Windows.Forms.DialogResult ShowMessageBox(String message, String caption, System.Windows.Forms.MessageBoxButtons buttons, System.Windows.Forms.MessageBoxIcon icon);
	}
}
