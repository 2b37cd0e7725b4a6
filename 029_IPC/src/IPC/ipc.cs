/*
 * Enumerates serial ports and supported calibrators through MailSlot.Mail, and runs a background
 * mailslot exchange with a child CalibInt.exe process. Message fills each ipcm header with the
 * node name, the CALIBINT key, a message id and a rolling reference number from RefNro.
 * InterProcessProtocol.Start launches a worker thread. That thread opens the mailslot pair, starts
 * CalibInt.exe, then loops: it sends queued messages one at a time, resending until each is
 * acknowledged, and passes incoming messages to IpcMessage on the owner's thread. Send only
 * enqueues, so the queue is shared between caller and worker under a lock. Errors are reported
 * through IpcError, and on exit the worker sends IPCM_STOP and releases the mailslot.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Threading;
using Conversion;

namespace IPC
{
	/// <summary>
	/// Serial port and calibrator access class. This class provides ports and calibrator configuration information.
	/// </summary>
	public class Calibrators
	{
		/// <summary>
		/// Keeps only names whose first three characters are "COM" in any case, upper-cased, so
		/// "com3" becomes "COM3". A null enumeration gives an empty array.
		/// </summary>
		static public string[] GetSerialPorts()
		{
			StringCollection ports = new StringCollection();

			string[] ret = MailSlot.Mail.EnumSerialPorts();

			if (ret == null)
			{
				return new string[0];
			}


			for (int i=0; i<ret.Length; ++i)
			{
				// The length check keeps Substring(0,3) from throwing on names shorter than three
				// characters.
				if (ret[i].Length >= 3)
				{
					if (ret[i].Substring(0,3).ToUpper() == "COM")
						ports.Add(ret[i].ToUpper());
				}
			}
			
			string[] output = new string[ports.Count];
			ports.CopyTo(output, 0);
				
			return output;
		}

		/// <summary>
		/// Cross-checks calibrator data against resource strings of every bmxdrv*.dll in the
		/// application base directory. An entry is added each time its identifier matches a
		/// string's first space-separated token, so an identifier found in several strings is added
		/// several times.
		/// </summary>
		static public CalibratorList GetSupportedCalibrators()
		{
			uint id;
			CalibratorList calibrators = new CalibratorList();
			
			// get all calibrators incl. ein_gpib_driver_test
			MailSlot.CalibratorData[] dfoutput = MailSlot.Mail.GetCalibratorData();
			if (dfoutput == null) return calibrators;

			string[] files = System.IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "bmxdrv*.dll");
			
			foreach (string file in files)
			{
				// calibratori's id(idcal) in the first string
				string[] strings = MailSlot.Mail.LoadResStrings(file);

				if (strings == null) continue;
				
				foreach (string s in strings)
				{
					try
					{							
						// ToUInt32 throws on a token such as "abc" or "-1", and the empty catch
						// skips that string; "12 foo" parses as 12.
						id = System.Convert.ToUInt32(s.Split(' ')[0]);
					
						// add only calibrators that are currently supported
						for (int i=0; i<dfoutput.Length; ++i)
						{
							if (dfoutput[i].Identifier == id)
								calibrators.Add(new Calibrator(dfoutput[i]));
						}
					}
					catch
					{
					}
				}
			}
			return calibrators;
		}

		/// <summary>
		/// Linear, case-sensitive name match. 0 is returned both when no data exists and when
		/// nothing matches.
		/// </summary>
		static public int GetCalibratorIdentifier(string name)
		{
			MailSlot.CalibratorData[] dfoutput = MailSlot.Mail.GetCalibratorData();
			if (dfoutput == null) return 0;
			
			for (int i=0; i<dfoutput.Length; ++i)
			{
				if (dfoutput[i].Name == name)
					return (int)dfoutput[i].Identifier;
			}

				return 0;
		}

		/// <summary>
		/// Reverse of GetCalibratorIdentifier; the empty string means no data or no match.
		/// </summary>
		static public string GetCalibratorName(int identifier)
		{
			MailSlot.CalibratorData[] dfoutput = MailSlot.Mail.GetCalibratorData();
			if (dfoutput == null) return "";
			
			for (int i=0; i<dfoutput.Length; ++i)
			{
				if (dfoutput[i].Identifier == identifier)
					return dfoutput[i].Name;
			}

				return "";
		}
	}

	internal	class	RefNro
	{
		private	const	uint	IPCM_MX_REFNO	= 0x7FFFFFFF;

		private	static	int	counter;
		
		/// <summary>
		/// The first call returns 1. After int.MaxValue, ++counter wraps to int.MinValue, which as
		/// uint exceeds 0x7FFFFFFF and resets the counter to 1, so references stay within
		/// 1..int.MaxValue.
		/// </summary>
		public	static int	NewRef
		{
			get
			{
				if ((uint)++counter > IPCM_MX_REFNO)
					counter = 1;
				
				return counter;
			}
		}
	}

	/// <summary>
	/// Message is a <see cref="Calibrint">Calibint</see> message interface.
	/// </summary>
	public class Message
		:	MailSlot.Ipcm
	{
		public	const	string	NODE_NAME	=	".";
		public	const	short	PRKEY_QM6	=	100;
		public	const	short	PRKEY_CALIBINT	=	400;
		
		/// <summary>
		/// Cleared message used as a receive buffer by InterProcessProtocol.Receive.
		/// </summary>
		public Message()
		{
			this.Clear();
		}

		public Message(MessageId id)
		{
			this.Clear();
			
			// filling header
			this.snname = Message.NODE_NAME;
			this.sprkey = PRKEY_CALIBINT;
			base.mid = (short)id;
			this.refno = RefNro.NewRef;
		}

		public Message(MessageId id, sbyte[] msg)
		{
			this.Clear();
			
			// filling header
			snname = Message.NODE_NAME;
			sprkey = PRKEY_CALIBINT;
			base.mid = (short)id;
			this.refno = RefNro.NewRef;
			
			// Array.CopyTo throws if msg is longer than info.
			msg.CopyTo(this.info, 0);
		}

		public Message(MessageId id, sbyte data)
		{
			this.Clear();
			
			// filling header
			snname = Message.NODE_NAME;
			sprkey = PRKEY_CALIBINT;
			base.mid = (short)id;
			this.refno = RefNro.NewRef;

			this.info[0] = data;
		}

		/// <summary>
		/// The acknowledgement echoes the reference number of the message it answers, and info[0]
		/// carries ACK or NAK.
		/// </summary>
		public Message(AckId id, int ref_nro)
		{
			this.Clear();
			
			// filling header
			snname = Message.NODE_NAME;
			sprkey = PRKEY_CALIBINT;
			base.mid = (short)MessageId.IPCM_ACK;
			this.refno = ref_nro;

			this.info[0] = (sbyte)id;
		}

		/// <summary>
		/// Hides the base short field with an enum-typed view of the same value.
		/// </summary>
		public	new	MessageId	mid
		{
			get { return (MessageId)base.mid; }
			set { base.mid = (short)value; }
		}

		public bool IsAck
		{
			get
			{
				if (this.mid == MessageId.IPCM_ACK && this.info[0] == (sbyte)AckId.ACK)
				{
					return true;
				}
				else
				{
					return false;
				}
			}
		}

		public bool IsNak
		{
			get
			{
				if (this.mid == MessageId.IPCM_ACK && this.info[0] == (sbyte)AckId.NAK)
				{
					return true;
				}
				else
				{
					return false;
				}
			}
		}

		/// <summary>
		/// True only when key, id, every node name character and every info byte are zero; refno is
		/// not checked. Receive clears its result for every non-OK outcome, so callers use this
		/// property to detect "nothing received".
		/// </summary>
		public bool IsEmpty
		{
			get
			{
				if (this.sprkey != 0) return false;
				if (this.mid != 0) return false;
				for (int i=0; i<this.snname.Length; ++i)
					if (this.snname[i] != 0) return false;
				for (int i=0; i<info.Length; ++i)
					if (info[i] != 0) return false;

				return true;
			}
		}

		/// <summary>
		/// Get next wait time based on message id.
		/// </summary>
		/// 
		/// <returns>Wait time in milliseconds</returns>
		public uint MessageWaitTime
		{
			// The worker holds the next queued send for this long after this message is
			// acknowledged: 2000 ms for MISCINFO and DELETE, 0 otherwise.
			get
			{
				MessageId id = this.mid;

				switch (id)
				{
					case MessageId.IPCM_MISCINFO:
					case MessageId.IPCM_DELETE:
						return 2000;
					default:
						return 0;
				}
			}
		}
	}

	
	internal class InterProcessProtocol	:	IDisposable
	{
		Thread				MyThread;
	
		/// <summary>
		/// Read by the worker loop; set by Stop, by Dispose and by the worker itself on fatal
		/// errors.
		/// </summary>
		private	volatile bool endthread;
		
		/// <summary>
		/// Static, so it limits instances process-wide. Start increments it and the worker
		/// decrements it when it ends.
		/// </summary>
		static	int	InstanceCounter;
		
		/// <summary>Queue for Messages</summary>
		private Queue	MyQueue;

		
		#region Delegates

		/// <summary>
		/// Signals startup errors.
		/// </summary>
		public event IpcErrorDelegate IpcError;

		/// <summary>
		/// Signals received messages.
		/// </summary>
		public event IpcMessageDelegate IpcMessage;

		#endregion
		

		/// <summary>
		/// Used to raise the events on the owner's thread.
		/// </summary>
		private ISynchronizeInvoke	iInvoke;

		
		
		/// <summary>
		/// Set before queuing, whether or not the message is ever delivered.
		/// </summary>
		public	Message	LastSendedMsg;
	
		
		
		public InterProcessProtocol(ISynchronizeInvoke invoke)
		{
			iInvoke  = invoke;
			MyQueue	 = new Queue();

			MyThread = new Thread(new ThreadStart(this.ThreadProcess));
		}

		/// <summary>
		/// Signals the worker, polls every 100 ms and aborts it after about 5 s. Unsigned
		/// subtraction keeps the elapsed time correct across a TickCount wrap.
		/// </summary>
		public	void	Dispose()
		{
			endthread = true;
			
			uint timeout = (uint)Environment.TickCount;
			
			while (MyThread.IsAlive)
			{
				Thread.Sleep(100);

				if ((uint)Environment.TickCount - timeout > 5000)
				{
					this.MyThread.Abort();
					break;
				}
			}
		}

		/// <summary>
		/// Clears messages sent but not acked by calibint.exe.
		/// Called when disconnected.
		/// </summary>
		internal	void	ClearQueue()
		{
			lock (MyQueue)
			{
				this.MyQueue.Clear();
			}
		}


		/// <summary>
		/// Stops Sending / Receiving messages.
		/// </summary>
		public void Stop()
		{
			this.endthread = true;
		}

		/// <summary>
		/// Initialize connections. Must be called before <see cref="Send"> Send</see> or <see cref="Stop"> Stop</see>.
		/// </summary>
		public void	Start()
		{
			// Check that not already connected
			System.Diagnostics.Process[]	processes = System.Diagnostics.Process.GetProcesses();
			
			// Refuses to start while any CALIBINT process exists, because the worker launches its
			// own.
			foreach (System.Diagnostics.Process p in processes)
			{
				if (p.ProcessName.ToUpper() == "CALIBINT")
				{
					throw new Exception("Calibrator communication driver already in use!, required resource in use(calibint.exe).");
				}
			}

			if (InterProcessProtocol.InstanceCounter > 0)
			{
				throw new Exception("Only one InterProcessProtocol instance is allowed!");
			}
				
		
			try
			{
				// Incremented inside the try; the matching decrement happens in the worker on exit
				// or on a launch failure.
				++InterProcessProtocol.InstanceCounter;
		
				if (this.MyThread.IsAlive) return;

				this.endthread = false;
			
				// A stopped Thread cannot be restarted, so a fresh one is created.
				if (this.MyThread.ThreadState == ThreadState.Stopped)
				{
					this.MyThread = new Thread(new ThreadStart(this.ThreadProcess));
				}

				this.MyQueue.Clear();
				
				this.MyThread.Priority = System.Threading.ThreadPriority.BelowNormal;
				this.MyThread.Name = "InterProcessThread";
				this.MyThread.Start();
				
				Thread.Sleep(100);
			}
			catch (Exception e)
			{
				System.Windows.Forms.MessageBox.Show(e.Message, "Exception (Open communication)!",System.Windows.Forms.MessageBoxButtons.OK,System.Windows.Forms.MessageBoxIcon.Asterisk);
			}
		}


		public	bool	Alive
		{
			get
			{
				return this.MyThread.IsAlive;
			}
		}

		
		/// <summary>
		/// Send a Message to ipcm interface.
		/// </summary>
		/// <param name="msg">
		/// Message to be sent.
		/// </param>
		public void	Send(Message msg)
		{		
			// Without a running worker the message is dropped and CONNECTION_NOT_OPEN goes to
			// IpcError.
			if (!this.MyThread.IsAlive)
			{
				Invoker(ErrorId.CONNECTION_NOT_OPEN);
				return;
			}
			
			this.LastSendedMsg = msg;
			
			lock (MyQueue)
			  this.MyQueue.Enqueue(msg);
		}

		/// <summary>
		/// Reads one message. A valid message that is not itself an ACK or NAK is answered with an
		/// ACK that echoes its refno. A read failure raises IpcError and stops the worker, and
		/// every non-OK outcome returns a cleared message.
		/// </summary>
		private Message Receive(ref MailSlot.Mail MySLot)
		{
			Message		ipcm = new Message();

			MailSlot.Mail.ErrorId err = MySLot.GetMailSlotMessage(ipcm);
			

			switch (err)
			{
				case MailSlot.Mail.ErrorId.OK:
					if (ipcm.IsAck == false && ipcm.IsNak == false)
						MySLot.SendMailSlotMesssage(new Message(AckId.ACK, ipcm.refno));

					return ipcm;
										
				case MailSlot.Mail.ErrorId.NO_MORE_MESSAGES:
					ipcm.Clear();
					return ipcm;
				
				case MailSlot.Mail.ErrorId.INVALID_DATA:
				case MailSlot.Mail.ErrorId.CHECKSUM_ERROR:
					// Invalid or corrupt data is answered with a NAK and dropped, so the sender retries.
					if (ipcm.IsAck == false && ipcm.IsNak == false)
						MySLot.SendMailSlotMesssage(new Message(AckId.NAK, ipcm.refno));

					ipcm.Clear();
					return ipcm;

				case MailSlot.Mail.ErrorId.MEMORY_ERROR:
				case MailSlot.Mail.ErrorId.INVALID_HANDLE:
				case MailSlot.Mail.ErrorId.READ_ERROR:
				case MailSlot.Mail.ErrorId.WRITE_ERROR:
					// The mail error value is reinterpreted as an ErrorId.
					Invoker((ErrorId)err);
					this.endthread = true;
					ipcm.Clear();
					return ipcm;

				default:
					ipcm.Clear();
					return ipcm;
			}
		}



		/// <summary>
		/// Wait for "Ack" message.
		/// </summary>
		/// <param name="MySLot">mail</param>
		/// <param name="timeout"> millisec</param>
		/// <returns></returns>
		private bool	WaitForAck(ref MailSlot.Mail MySLot, uint timeout)
		{			
			// With timeout 1000 and nothing arriving, this makes roughly ten polls spaced by 100
			// ms sleeps. Ordinary messages that arrive meanwhile are delivered instead of being
			// lost.
			uint	start_time = (uint)Environment.TickCount;
			
			while ((uint)Environment.TickCount - start_time < timeout)
			{
				if (this.endthread == true)
				{
					return false;
				}
				
				Message msg = this.Receive(ref MySLot);
				
				if (msg.IsEmpty)
				{
					Thread.Sleep(100);	// no need to flood;
					continue;
				}
				
				if (msg.IsNak)
				{
					return false;
				}
				
				if (msg.IsAck)
				{
					return true;
				}
				
				this.Invoker(msg);
			}

			return false;
		}


		/// <summary>
		/// Handles message sending / receiving. 
		/// </summary>
		private void ThreadProcess()
		{
			System.Diagnostics.Process process = new System.Diagnostics.Process();

			uint timestamp = (uint)Environment.TickCount;
			uint messagedelay = 0; // getting info delay
				
			string CalibintSlot = "\\\\.\\mailslot\\qm6\\mbox100";
			string	CalibrosSlot  = "\\\\.\\mailslot\\qm6\\mbox400";

			// Paired with Terminate in the finally block below.
			MailSlot.Mail.Initialize();
			
			MailSlot.Mail MySLot = new MailSlot.Mail(CalibrosSlot, CalibintSlot);

			// test for losted messages
			while (MySLot.MessagesInReceiveBuffer() != 0)
			{
				// Drains leftovers from an earlier session; Receive acknowledges valid ones, but
				// they are not delivered.
				Receive(ref MySLot);
			}

			//Start calibin.exe process
            try
            {
                // A launch failure returns before the later try block, so its finally, including
                // IPCM_STOP, does not run. Cleanup is done here instead.
                process.StartInfo.FileName = AppDomain.CurrentDomain.BaseDirectory + "\\CalibInt.exe";
                process.StartInfo.Arguments = "NOMAPPINGS";
                process.Start();
            }
            catch
            {
                // exit thread without sending ipcm_close -message
                endthread = true;

                MySLot.Dispose();

				--InterProcessProtocol.InstanceCounter;

				Invoker(ErrorId.CALIBINT_EXE_NOT_FOUND);
                return;
            }

			// wait 1 second for init
			Thread.Sleep(1000);


			try
			{
				while (!endthread)
				{  
					if (process.HasExited)	// If the child process dies
					{
						Invoker(ErrorId.CALIBINT_EXE_NOT_FOUND);
						endthread = true;
						break;
					}
					
					// Send messages if any waiting to be send and delay time passed.
					if (MyQueue.Count > 0 && (uint)(Environment.TickCount - timestamp) > messagedelay)
					{
						Message msg;

						int	failtimeout = 0;
						
						lock (this.MyQueue)
						{
							msg = (Message)this.MyQueue.Dequeue();
						}
						
						// failtimeout exceeds 10 on the eleventh failed wait, so a silent peer
						// gets 11 sends of up to 1000 ms each before CALIBINT_NO_RESPONSE is
						// raised.
						while (endthread == false)
						{
							MySLot.SendMailSlotMesssage(msg);

							if (WaitForAck(ref MySLot, 1000))
							{
								messagedelay = msg.MessageWaitTime;
								timestamp = (uint)Environment.TickCount;
								break;
							}
							
							// make sure we are leaving alive after failed tries.
							if (++failtimeout > 10)
							{
								Invoker(ErrorId.CALIBINT_NO_RESPONSE);
								endthread = true;
								break;
							}
						}
					}

					if (endthread)
						break;


					Message received = this.Receive(ref MySLot);
					
					
					// Stray ACK or NAK messages received outside WaitForAck are ignored here.
					if (received.IsEmpty == false && received.IsAck == false && received.IsNak == false)
					{
						this.Invoker(received);
					}
					
					
					// Sleeps only when the buffer is empty, so bursts of messages are drained
					// without delay.
					if (MySLot.MessagesInReceiveBuffer() < 1)
					{
						Thread.Sleep(100);
					}
				}
			} 
			catch
			{
					this.Invoker(new Message((MessageId)ErrorId.ERROR_EXCEPTION));
			}
			finally
			{
				// Runs on every exit from the loop: tells the child to stop, then releases the
				// slot and the mail layer.
				MySLot.SendMailSlotMesssage(new Message(MessageId.IPCM_STOP));
	
				MySLot.Dispose();
				
				MailSlot.Mail.Terminate();
				
				--InterProcessProtocol.InstanceCounter;
			}
	   	}

		/// <summary>
		/// Raises <see cref="IpcMessage"/> event.
		/// </summary>
		/// <param name="msg"></param>
		private void Invoker(Message msg) 
		{
			// ISynchronizeInvoke.Invoke runs the handler on the owner's thread and blocks the
			// worker until it returns. Handler exceptions become IpcError events: UNKNOWN_ERROR
			// with the message for FileNotFoundException, ERROR_EXCEPTION with the full text
			// otherwise. A failure while raising that event is shown in a message box.
			if (this.IpcMessage != null)
			{
				try 
				{
					this.iInvoke.Invoke(this.IpcMessage, new object[]{msg});
				}
				catch (System.IO.FileNotFoundException e)
				{
					try 
					{
						this.iInvoke.Invoke(this.IpcError, new object[]{new Conversion.IpcmError(ErrorId.UNKNOWN_ERROR, e.Message.ToString())});
					}
					catch (Exception ex)
					{
						System.Windows.Forms.MessageBox.Show(ex.ToString());
					}
				}
				catch (Exception e)
				{
					if (this.IpcError != null)
					{
						try 
						{
							this.iInvoke.Invoke(this.IpcError, new object[]{new Conversion.IpcmError(ErrorId.ERROR_EXCEPTION, e.ToString())});
						}
						catch (Exception ex)
						{
							System.Windows.Forms.MessageBox.Show(ex.ToString());
						}
					}
				}
			}
		}

		/// <summary>
		/// Raises <see cref="IpcError"/> event.
		/// </summary>
		/// <param name="err">Id of the error</param>
		private void Invoker(ErrorId err) 
		{
			// Failures while raising the error event are shown in a message box rather than thrown
			// into the worker.
			if (this.IpcError != null)
			{
				try 
				{
					this.iInvoke.Invoke(this.IpcError, new object[]{new Conversion.IpcmError(err)});
				}
				catch (Exception ex)
				{
					System.Windows.Forms.MessageBox.Show(ex.ToString());
				}
			}
	   }
	}
}
