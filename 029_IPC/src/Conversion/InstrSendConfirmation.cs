/*
 * Decodes the calibrator's reply to an instrument send from an IPC.Message info buffer. The
 * constructor reads the fields at fixed offsets, then a reason-specific tail that becomes either a
 * bit index or a calibration error code. The flag properties classify the reply, and the implicit
 * conversion turns Reason1 into an IpcmError for error handlers.
 */
using System;

namespace Conversion
{
	public class InstrSendConfirmation
	{
		public Byte ComPort;
		public BCPIK BcpIK;
		IPC.AckId Ack;
		byte trStatus;
		byte Reason1;
		byte Reason2;
		Int32 CalibError;
		public bool OverWrite;

		bool IsOk
		{
			get { return Ack == IPC.AckId.ACK; }
		}

		internal bool IsDataQueued
		{
			get { return IsOk && trStatus == 0x01; }
		}

		public bool IsOverWritableMemError
		{
			// True for a non-ACK reply whose Reason1 is 0x03 or 200.
			get { return !IsOk && ((Reason1 == 0x03) || (Reason1 == 200)); }
		}

		internal bool IsError
		{
			// Requires an explicit NAK; any reason except 0x03 counts, so 200 also qualifies.
			get { return (Ack == IPC.AckId.NAK) && ((Reason1 != 0x03) || (Reason1 == 200)); }
		}

		internal InstrSendConfirmation(IPC.Message msg)
		{
		ComPort = (byte)msg.info[0];
		BcpIK = new BCPIK(msg, 1);
		// The buffer layout is port at 0 and BCPIK from 1, then ack at 64, transfer status at 65
		// and reason at 66; the reason-specific tail starts at 67.
		Ack = (IPC.AckId)(byte)msg.info[64];
		trStatus = (byte)msg.info[65];
		Reason1 = (byte)msg.info[66];
		OverWrite = false;
		// For these reasons, byte 67 holds a bit-mask length and the mask follows from 68; Reason2
		// becomes the index of the lowest set bit across the mask.
		if ((Reason1 == 0x01) || (Reason1 == 0x07) || (Reason1 == 0x08))
			{
			byte[] reas = new byte[(int)msg.info[67]];
			for (int i = 0; i < reas.Length; i++)
				reas[i] = (byte)msg.info[68 + i];
			for (int b = 0; b < reas.Length; b++)
				if (reas[b] != 0x00)
					{
					for (int i = 0; i < 8; i++)
						if ((reas[b] & 0x01) == 0x01)
							{
							// Bit index counted from the start of the mask, e.g. mask {0x00, 0x04}
							// gives b=1 and i=2, so Reason2 = 10; the return ends decoding, which
							// these reasons do not need beyond this point.
							Reason2 = (byte)(i + (b * 8));
							return;
							}
						else
							reas[b] >>= 1;
					}
			}

		// For these reasons, a 32-bit calibration error code starts at offset 67.
		if ((Reason1 == 0x06) || (Reason1 == 200))
			CalibError = Conv.ToInt(msg.info, 67);
		}

	public static implicit operator IpcmError(InstrSendConfirmation conf)
		{
		IpcmError err = new IpcmError(IPC.ErrorId.NO_ERROR);
		// Reasons not listed below, including 0, yield an error whose ErrId is NO_ERROR.
		switch (conf.Reason1)
			{
			case 0x01:
				err.ErrId = IPC.ErrorId.CALIBR_SUPPORTED_FUNCTION;
				err.SysErrId = conf.Reason2;
				break;
			case 0x02:
				err.ErrId = IPC.ErrorId.SYSTEM_ERROR_ASCII_FILE;
				break;
			case 0x03:
				err.ErrId = IPC.ErrorId.MEMORY_ALREADY_OCCUPIED;
				break;
			case 0x04:
				err.ErrId = IPC.ErrorId.CALIBR_NO_SPACE_FOR_DATA;
				break;
			case 0x05:
				err.ErrId = IPC.ErrorId.CALIBR_IN_ERROR_STATE;
				break;
			case 0x06:
				err.ErrId = IPC.ErrorId.CALIBR_TRANSMISSION_ERROR;
				err.SysErrId = conf.CalibError;
				break;
			case 0x07:
				err.ErrId = IPC.ErrorId.CALIBR_WRONG_DATA_SETTING;
				err.SysErrId = conf.Reason2;
				break;
			case 0x08:
				err.ErrId = IPC.ErrorId.DATA_TRANSMISSION_ABORTED;
				err.SysErrId = conf.Reason2;
				break;
			case 0x64:
				err.ErrId = IPC.ErrorId.CALIBR_MEMORY_HANDLE;
				break;
			case 200:
				err.ErrId = IPC.ErrorId.MEM_AREA_CONTAINS_RESULTS;
				err.SysErrId = conf.CalibError;
				break;
			default:
				return err;
			}
			return err;
		}
	}
}
