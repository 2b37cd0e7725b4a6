/*
 * Shows a modal error dialog whose read-only text box holds the visible message, while a separate
 * hidden text (serialized data or exception details plus version info) is written out only when
 * the user saves or mails the report. The static Show overloads build the dialog, fill ErrorText,
 * HiddenText and the icon, then call ShowDialog, falling back to a plain message box if any step
 * throws. Save appends both texts to a chosen file; eMail writes them to a temp text file, wraps
 * that in a generated .eml message and opens it through the shell. A static flag decides whether
 * processes are killed by name.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Configuration;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Text;
using System.Windows.Forms;
using TalbedexLang;
using ValtaRa;

namespace RalvaRa
{
	public class ErrorForm : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button butSave;
		private System.Windows.Forms.SaveFileDialog saveFileDialog;
		private System.Windows.Forms.Button butMail;
		private System.Windows.Forms.RichTextBox msgTextBox;
		private System.Windows.Forms.Button butClose;
		private System.Windows.Forms.ImageList imageList;
		private System.Windows.Forms.PictureBox pictureBox;

		public enum ErrorIcon
		{
			None = 0,
			Error = 1,
			Warning = 2,
			Information = 3,
			Question = 4,
		}

		private ErrorIcon	_icon;
		/// <summary>
		/// Extra report text never shown in the dialog; it is appended after the visible text in
		/// saved and mailed files, and only when longer than one character.
		/// </summary>
		private string		_HiddenText = "";

		/// <summary>
		/// Shared by all instances; only the two Signal methods change it, and
		/// KillCalibintIfRunningFromThisInstance does nothing while it is false.
		/// </summary>
		static bool _calibintCommunicationRunning = false;
	
		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;

		public ErrorForm()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
            // Replace the designer captions with texts looked up through LangMan by key.
            butClose.Text = LangMan.GetButtonText("tbutClose", "Close", LangMan.ReturnTextTypes.FormatForMenu);
            butMail.Text = LangMan.GetButtonText("butMail", "eMail", LangMan.ReturnTextTypes.FormatForMenu);
            butSave.Text = LangMan.GetButtonText("tbutSave", "Save", LangMan.ReturnTextTypes.FormatForMenu);
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}

		#region Properte methods

		public string ErrorText
		{
			set{ msgTextBox.Text = value; }
			get{ return msgTextBox.Text; }
		}

		public string HiddenText
		{
			set{ _HiddenText = value; }
			get{ return _HiddenText; }
		}

		public ErrorIcon Picture
		{
			get{ return _icon; }
			set	
			{
				// _icon starts as None and the picture box starts hidden, so assigning None to a
				// new form changes nothing; the layout is only touched on a real change.
				if( _icon !=value )
				{
					_icon = value;
					if( value == ErrorIcon.None )
					{
						pictureBox.Visible = false;
						msgTextBox.Location = new Point( 10, 10);
						msgTextBox.Size =	new Size( 386,141);
					}
					else
					{
						pictureBox.Visible = true;
						// With an icon the text box starts at x 52 instead of 10 and is 42 pixels
						// narrower (344 instead of 386), so its right edge stays at 396 either way
						// and the 32-pixel icon fits at the left.
						msgTextBox.Location = new Point( 52, 10);
						msgTextBox.Size =	new Size( 344,141);
						// The image list order is Error 0, Question 1, Warning 2, Information 3,
						// so enum values do not map to indices directly; any other value, such as
						// a cast integer, falls back to the error image.
						switch( value )
						{
							case ErrorIcon.Error:		pictureBox.Image = imageList.Images[0];
								break;
							case ErrorIcon.Warning:		pictureBox.Image = imageList.Images[2];
								break;
							case ErrorIcon.Information:	pictureBox.Image = imageList.Images[3];
								break;
							case ErrorIcon.Question:	pictureBox.Image = imageList.Images[1];
								break;
							default:	pictureBox.Image = imageList.Images[0];
								break;
						}
					}
				}
			}
		}

		#endregion

		#region Helper methods


		public string GetVersionsText()
		{
			// Three line breaks start the block so it stands apart from whatever text precedes it
			// in HiddenText.
			string ret = "\r\n\r\n\r\n";
			try
			{
				ret = ret + System.Environment.OSVersion.ToString() +"\r\n";
				ret = ret + "Common Language Runtime Version :" + System.Environment.Version.ToString()+"\r\n";
				ret = ret + System.Reflection.Assembly.GetExecutingAssembly().ToString()+"\r\n";
				ret = ret + FileEntries.ToString("*.exe");
				ret = ret + FileEntries.ToString("*.dll");
			}
			catch
			{
				// Because ret is reassigned after each step, a failure keeps the lines gathered so
				// far and adds an error marker after them.
				return ret + "File versions error!\r\n";
			}
			return ret;
		}

		private string CreateTempFile()
		{
			TempFileCollection tempfiles = new TempFileCollection();
			// Passing true keeps the generated file when the collection deletes its temporary
			// files, so the path stays valid for the mail step.
			string _tmpFile = tempfiles.AddExtension("txt",true);
			TextWriter tw = new StreamWriter(_tmpFile,true); 
			try
			{
				tw.Write(this.ErrorText);
				// Same rule as in butSave_Click: the hidden text is added after a blank line only
				// when longer than one character.
				if( this.HiddenText.Length>1 )
				{
					tw.Write("\r\n\r\n" + this.HiddenText);
				}
			}
			catch(Exception e)
			{
				// Any write error reaches the caller, butMail_Click, after the finally block has
				// closed the writer.
				throw e;
			}
			finally
			{
				tw.Close();
			}
			return _tmpFile;
		}



#region Email handling
		private string CreateEmlFile(string Address, string subject, string body, string attachmentPathName)
		{
			TempFileCollection tempfiles = new TempFileCollection();
			string _tmpFile = tempfiles.AddExtension("eml",true);
			TextWriter tw = new StreamWriter(_tmpFile,true);
			try
			{
				// The headers make a two-part multipart message: a plain-text body, then the temp
				// file's text as an attachment.
				tw.WriteLine("To:<" + Address + ">"); 
				tw.WriteLine("Subject:" + subject); 
				tw.WriteLine("MIME-Version: 1.0"); 
				// The declared boundary is "--*****----"; MIME delimiter lines add two leading
				// hyphens, which gives the "----*****----" lines written below.
				tw.WriteLine("Content-Type: multipart/mixed;boundary=\"--*****----\"");
				tw.WriteLine("X-Unsent: 1"); 
				tw.WriteLine(""); 
				tw.WriteLine("----*****----"); 
				tw.WriteLine("Content-Type: text/plain;charset=\"iso-8859-1\""); 
				tw.WriteLine("Content-Transfer-Encoding: 7bit"); 
				tw.WriteLine(""); 
				tw.WriteLine(body); 
				tw.WriteLine("----*****----"); 
				tw.WriteLine("Content-Transfer-Encoding: 7bit"); 
				// The attachment name is the full temp path as passed in.
				tw.WriteLine("Content-Disposition: attachment;filename=\"" + attachmentPathName + "\""); 
				tw.WriteLine(""); 

				// The attachment file's whole text is copied inline under the last part header;
				// read and write errors are swallowed, so the .eml path is returned even when its
				// content is incomplete.
				StreamReader _sr = new StreamReader(attachmentPathName);
				try
				{
					tw.WriteLine(_sr.ReadToEnd());
				}
				catch{}
				finally
				{
					_sr.Close();
				}
			}
			catch{}
			finally
			{
				tw.Close();
			}
			return _tmpFile;
		}

		private void Send(string subject, string body, string attachmentPathName)
		{
			// Under an attached debugger reports go to a fixed address instead of the configured
			// one.
			bool test = System.Diagnostics.Debugger.IsAttached;
			string _emailAdr;

			if (test)
				_emailAdr = "developer@errorreports.example";
			else
			{
				try
				{
					// Reads key eMailAddress from the ErrorRaport configuration section; a missing
					// section or key throws here and the fixed fallback address is used.
					_emailAdr = ((IDictionary) ConfigurationManager.GetSection("ErrorRaport"))["eMailAddress"].ToString();
				}
				catch
				{
					_emailAdr ="support@errorreports.example";
				}
			}
			string filename = CreateEmlFile(_emailAdr,subject,body,attachmentPathName);
			try
			{
				// Starting a .eml path hands it to the program the shell associates with that
				// extension; if none can be started, a localized message is shown instead.
				System.Diagnostics.Process.Start(filename);
			}
			catch
			{
				MessageBox.Show(LangMan.GetuniversalText("ERRORDIALOGOUTLOOKMISSING","Outlook Express(Microsoft Corporation), must be installed before error messages can be sent!"));
			}
		}
#endregion

#region Serializing

		internal string  Serialize(Object data)
		{
			MemoryStream stream = null; 

			// Null data yields an empty string, so callers can concatenate the result with version
			// text unchecked.
			if (data == null) 
				return "";

			try
			{
				stream = new MemoryStream(); 
			}
			catch
			{
				return "";
			}

			try
			{
				SoapFormatter formatter = new SoapFormatter();
				// SoapFormatter needs a serializable object graph; otherwise the exception text
				// takes the place of the SOAP XML, so the report still tells why.
				formatter.Serialize(stream, data); 
				// The XML bytes are decoded as ASCII and placed after two line breaks.
				return "\r\n\r\n" + Encoding.ASCII.GetString(stream.ToArray());
			}
			catch( SerializationException e) 
			{
				return "\r\n\r\n" + e.ToString();
			}
			catch( Exception e) 
			{
				return "\r\n\r\n" + e.ToString();
			}
			finally
			{
				// Both catch paths return before this runs, so the stream is closed in every case
				// once it exists.
				stream.Close();
			}
		}

#endregion
		#endregion

		#region Generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ErrorForm));
			this.butClose = new System.Windows.Forms.Button();
			this.butSave = new System.Windows.Forms.Button();
			this.saveFileDialog = new System.Windows.Forms.SaveFileDialog();
			this.butMail = new System.Windows.Forms.Button();
			this.msgTextBox = new System.Windows.Forms.RichTextBox();
			this.imageList = new System.Windows.Forms.ImageList(this.components);
			this.pictureBox = new System.Windows.Forms.PictureBox();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox)).BeginInit();
			this.SuspendLayout();
			// 
			// butClose
			// 
			this.butClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.butClose.AutoEllipsis = true;
			this.butClose.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.butClose.Location = new System.Drawing.Point(10, 161);
			this.butClose.Name = "butClose";
			this.butClose.Size = new System.Drawing.Size(88, 24);
			this.butClose.TabIndex = 1;
			this.butClose.Text = "Close";
			this.butClose.Click += new System.EventHandler(this.butOK_Click);
			// 
			// butSave
			// 
			this.butSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.butSave.AutoEllipsis = true;
			this.butSave.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.butSave.Location = new System.Drawing.Point(308, 161);
			this.butSave.Name = "butSave";
			this.butSave.Size = new System.Drawing.Size(88, 24);
			this.butSave.TabIndex = 3;
			this.butSave.Text = "Save";
			this.butSave.Click += new System.EventHandler(this.butSave_Click);
			// 
			// saveFileDialog
			// 
			this.saveFileDialog.DefaultExt = "txt";
			this.saveFileDialog.FileName = "ErrorLog";
			this.saveFileDialog.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*";
			this.saveFileDialog.Title = "Save as";
			// 
			// butMail
			// 
			this.butMail.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.butMail.AutoEllipsis = true;
			this.butMail.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.butMail.Location = new System.Drawing.Point(212, 161);
			this.butMail.Name = "butMail";
			this.butMail.Size = new System.Drawing.Size(88, 24);
			this.butMail.TabIndex = 2;
			this.butMail.Text = "eMail";
			this.butMail.Click += new System.EventHandler(this.butMail_Click);
			// 
			// msgTextBox
			// 
			this.msgTextBox.Anchor = (((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.msgTextBox.BackColor = System.Drawing.SystemColors.Control;
			this.msgTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.msgTextBox.Location = new System.Drawing.Point(10, 10);
			this.msgTextBox.Name = "msgTextBox";
			this.msgTextBox.ReadOnly = true;
			this.msgTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical;
			this.msgTextBox.Size = new System.Drawing.Size(386, 141);
			this.msgTextBox.TabIndex = 0;
			this.msgTextBox.Text = "";
			// 
			// imageList
			// 
			this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
			this.imageList.TransparentColor = System.Drawing.Color.Transparent;
			this.imageList.Images.SetKeyName(0, "");
			this.imageList.Images.SetKeyName(1, "");
			this.imageList.Images.SetKeyName(2, "");
			this.imageList.Images.SetKeyName(3, "");
			// 
			// pictureBox
			// 
			this.pictureBox.Location = new System.Drawing.Point(10, 10);
			this.pictureBox.Name = "pictureBox";
			this.pictureBox.Size = new System.Drawing.Size(32, 32);
			this.pictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
			this.pictureBox.TabIndex = 6;
			this.pictureBox.TabStop = false;
			this.pictureBox.Visible = false;
			// 
			// ErrorForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(408, 190);
			this.Controls.Add(this.msgTextBox);
			this.Controls.Add(this.pictureBox);
			this.Controls.Add(this.butMail);
			this.Controls.Add(this.butSave);
			this.Controls.Add(this.butClose);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(296, 176);
			this.Name = "ErrorForm";
			this.ShowInTaskbar = false;
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Error Dialog";
			((System.ComponentModel.ISupportInitialize)(this.pictureBox)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		#region Events

		private void butOK_Click(object sender, System.EventArgs e)
		{
			Close();
		}

		private void butSave_Click(object sender, System.EventArgs e)
		{
			try
			{
				// Cancelling the dialog writes nothing.
				if(saveFileDialog.ShowDialog()!=DialogResult.OK)
					return;
				
				// Append mode lets several reports go into one file; the asterisk line written
				// first separates them.
				TextWriter tw = new StreamWriter(saveFileDialog.FileName,true); 
				try
				{
					tw.Write("********************************************************\r\n");
					tw.Write(this.ErrorText);
					if( this.HiddenText.Length>1 )
					{
						tw.Write("\r\n\r\n" + this.HiddenText);
					}
				}
				catch(Exception err)
				{
					throw err;
				}
				finally
				{
					tw.Close();
				}
			}
			catch(Exception err)
			{
				// Any error, including the one rethrown by the inner catch, ends in a message box
				// instead of leaving the handler.
				MessageBox.Show( err.ToString());
			}
		}

		private void butMail_Click(object sender, System.EventArgs e)
		{
			try
			{
				string subject = LangMan.GetuniversalText("ERRORDIALOGERRORREPORT","Error report(ELVILIX)");
				string body = LangMan.GetuniversalText("ERRORDIALOGADDCOMMENTS","---Add your comments here---");
				// CreateTempFile runs before Send, so the attachment already holds the visible and
				// hidden text when the .eml is built.
				Send( subject, body, CreateTempFile());
			}
			catch(Exception err)
			{
				MessageBox.Show( err.ToString());
			}
		}

		/// <summary>
		/// Each Show overload builds a fresh dialog, sets caption and icon, fills ErrorText and
		/// HiddenText and shows it modally; if any of that throws, a plain message box shows the
		/// text instead. This one puts a database message before the exception text and the
		/// serialized result into HiddenText.
		/// </summary>
		public static void Show( EventResult Result, System.Exception E)
		{
			string errMessage = LangMan.GetuniversalText("DBERRORDIALOGEVENTRESULT","Database error, exception occurred during adding EventResult to database!") + "\r\n\r\n";
			try
			{
				ErrorForm tmp = new ErrorForm();
				tmp.Text = LangMan.GetuniversalText("ERRORDIALOGCAPTION","Error Dialog");
				tmp.Picture = ErrorForm.ErrorIcon.Error;
				tmp.ErrorText = errMessage + E.ToString();
				tmp.HiddenText = tmp.Serialize(Result) + tmp.GetVersionsText();
				tmp.ShowDialog();
			}
			catch
			{
				MessageBox.Show(E.ToString());
			}
		}
		
		public static void Show( string error, Object obj)
		{
			try
			{
				ErrorForm tmp = new ErrorForm();
				tmp.Text = LangMan.GetuniversalText("ERRORDIALOGCAPTION","Error Dialog");
				tmp.Picture = ErrorForm.ErrorIcon.Error;
				tmp.ErrorText = error;
				tmp.HiddenText = tmp.Serialize(obj) + tmp.GetVersionsText();
				tmp.ShowDialog();
			}
			catch
			{
				MessageBox.Show(error);
			}
		}

		/// <summary>
		/// Here the exception text goes into HiddenText, so the user sees it only in saved or
		/// mailed reports.
		/// </summary>
		public static void Show( string error, Exception E)
		{
			try
			{
				ErrorForm tmp = new ErrorForm();
				tmp.Text = LangMan.GetuniversalText("ERRORDIALOGCAPTION","Error Dialog");
				tmp.Picture = ErrorForm.ErrorIcon.Error;
				tmp.ErrorText = error;
				tmp.HiddenText = E.ToString() + tmp.GetVersionsText();
				tmp.ShowDialog();
			}
			catch
			{
				MessageBox.Show(error);
			}
		}
		public static void Show( Exception E, Object serialize_object )
		{
			try
			{
				ErrorForm tmp = new ErrorForm();
				tmp.Text = LangMan.GetuniversalText("ERRORDIALOGCAPTION","Error Dialog");
				tmp.Picture = ErrorForm.ErrorIcon.Error;
				tmp.ErrorText = E.ToString();
				tmp.HiddenText = tmp.Serialize(serialize_object) + tmp.GetVersionsText();
				tmp.ShowDialog();
			}
			catch
			{
				MessageBox.Show(E.ToString());
			}
		}
		public static void Show( Exception E)
		{
			try
			{
				ErrorForm tmp = new ErrorForm();
				tmp.Text = LangMan.GetuniversalText("ERRORDIALOGCAPTION","Error Dialog");
				tmp.Picture = ErrorForm.ErrorIcon.Error;
				tmp.ErrorText = E.ToString();
				tmp.HiddenText = tmp.GetVersionsText();
				tmp.ShowDialog();
			}
			catch
			{
				MessageBox.Show(E.ToString());
			}
		}

		/// <summary>
		/// The only overload that lets the caller choose the icon; with ErrorIcon.None the text box
		/// takes the full width.
		/// </summary>
		public static void Show( string error, ErrorIcon icon)
		{
			try
			{
				ErrorForm tmp = new ErrorForm();
				tmp.Text = LangMan.GetuniversalText("ERRORDIALOGCAPTION","Error Dialog");
				tmp.Picture = icon;
				tmp.ErrorText = error;
				tmp.HiddenText = tmp.GetVersionsText();
				tmp.ShowDialog();
			}
			catch
			{
				MessageBox.Show(error);
			}
		}

		public static void SignalCalibintCommunicationRunning()
		{
			_calibintCommunicationRunning = true;
		}
		public static void SignalCalibintCommunicationStopped()
		{
			_calibintCommunicationRunning = false;
		}

		/// <summary>
		/// Every process whose upper-cased name equals the constant is killed, with a one-second
		/// pause after each kill; any exception ends the loop silently, so later processes are not
		/// checked.
		/// </summary>
		public static void KillCalibintIfRunningFromThisInstance()
		{
			if (_calibintCommunicationRunning == true)
			{
				try
				{
					System.Diagnostics.Process[] processes;
					processes = System.Diagnostics.Process.GetProcesses();
					for (int t=0; t < processes.Length; t++)
					{
						if (processes[t].ProcessName.ToUpper() == "CALIBINT")
						{
							processes[t].Kill();
							System.Threading.Thread.Sleep(1000);
						}
					}
				}
				catch
				{
				}
			}

		}
		#endregion
	}
}
