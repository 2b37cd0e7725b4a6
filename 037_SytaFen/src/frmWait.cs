/*
 * Shows a modal wait dialog, runs a job delegate on a background thread once the dialog appears,
 * then closes it and hands any job exception to the caller. A one-second timer steps the progress
 * bar. The bar's maximum is derived from the job's previous duration, which is kept per delegate
 * target type in an XML file under the user's application data path. Show drives the order: create
 * form, read stored time, block in ShowDialog, rethrow or save the new time, dispose.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Threading;


namespace SytaFen
{
    public class frmWait : Form
    {

        private Label lblMessage;
        private PictureBox pictureBox1;
        private IContainer components;

        /// <summary>
        /// Worker thread for the job; only the private constructor creates it.
        /// </summary>
        private Thread _processing;
        /// <summary>
        /// Passed unchanged as the job's second argument.
        /// </summary>
        private object _args;

        public ProgressBar progressBar;
        public System.Timers.Timer timer;

        /// <summary>
        /// Written on the worker thread when the job throws and read by Show only after ShowDialog
        /// has returned, which happens after the worker queues Close.
        /// </summary>
        private Exception Resultexception = null;

        private event WaitProcessDelegate WaitProcessEvent;

        /// <summary>
        /// Message-only variant: the progress bar is hidden and no job thread exists, so the caller
        /// decides when to close it.
        /// </summary>
        public frmWait(string message, string caption)
        {
            components = null;
            InitializeComponent();
            this.Text = caption;
            lblMessage.Text = message;
            progressBar.Visible = false;
        }

        private frmWait(string message, string caption, object args, WaitProcessDelegate WaitProcess)
        {
            components = null;
            InitializeComponent();
            this.Text = caption;
            lblMessage.Text = message;
            _args = args;
            this.WaitProcessEvent = WaitProcess;
            this.TopLevel = true;

            // The job thread is created here and started once the dialog is shown. The job receives
            // this form as its first argument.
            _processing = new Thread(new ThreadStart(Prosessing));
            _processing.Priority = System.Threading.ThreadPriority.BelowNormal;
            // Starting on Shown ensures the window handle exists before the worker's finally block
            // calls BeginInvoke, which needs a handle.
            this.Shown += delegate { _processing.Start(); };
        }

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            // The timer is created in InitializeComponent but never added to components, so it has
            // to be disposed separately.
            if (disposing && timer != null)
            {
                timer.Dispose();
            }
            base.Dispose(disposing);
        }


        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmWait));
            this.lblMessage = new System.Windows.Forms.Label();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.progressBar = new System.Windows.Forms.ProgressBar();
            this.timer = new System.Timers.Timer();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.timer)).BeginInit();
            this.SuspendLayout();
            // 
            // lblMessage
            // 
            this.lblMessage.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.lblMessage.AutoEllipsis = true;
            this.lblMessage.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMessage.Location = new System.Drawing.Point(8, 8);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.Size = new System.Drawing.Size(354, 32);
            this.lblMessage.TabIndex = 0;
            this.lblMessage.Text = "Testing...";
            this.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pictureBox1
            // 
            this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
            this.pictureBox1.Location = new System.Drawing.Point(8, 100);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(48, 48);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pictureBox1.TabIndex = 1;
            this.pictureBox1.TabStop = false;
            this.pictureBox1.Visible = false;
            // 
            // progressBar
            // 
            this.progressBar.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.progressBar.Location = new System.Drawing.Point(8, 40);
            this.progressBar.Maximum = 9;
            this.progressBar.Name = "progressBar";
            this.progressBar.Size = new System.Drawing.Size(354, 23);
            this.progressBar.Step = 1;
            this.progressBar.TabIndex = 1;
            // 
            // timer
            // 
            this.timer.Enabled = true;
            this.timer.Interval = 1000;
            this.timer.SynchronizingObject = this;
            this.timer.Elapsed += new System.Timers.ElapsedEventHandler(this.timer_Elapsed);
            // 
            // frmWait
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(371, 64);
            this.ControlBox = false;
            this.Controls.Add(this.progressBar);
            this.Controls.Add(this.pictureBox1);
            this.Controls.Add(this.lblMessage);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmWait";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Please wait...";
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.timer)).EndInit();
            this.ResumeLayout(false);

        }

        // Prossess thread
        private void Prosessing()
        {
            try
            {
                // Catching here keeps a job exception from escaping the worker thread, where an
                // unhandled exception would end the process.
                if (WaitProcessEvent != null) WaitProcessEvent(this, _args);
            }
            // Copy exception error
            catch (Exception e)
            {
                Resultexception = e;
            }
            // Close the form when process is closed
            finally
            {
                // Close is marshalled to the UI thread whether the job succeeded or threw, and
                // that ends the blocking ShowDialog call.
                this.BeginInvoke(new MethodInvoker(this.Close));
            }
        }


        private void timer_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
            // SynchronizingObject is the form, so this runs on the UI thread every 1000 ms. The
            // bar wraps: with Maximum 12 it counts 1 through 12, then resets to 0.
            if (progressBar.Maximum == progressBar.Value)
                progressBar.Value = 0;
            else
                progressBar.Increment(1);
        }

        // Providing a simple Progress process caller
        // with caption and message
        public static void Show(string caption, string message, object args, WaitProcessDelegate WaitProcess)
        {
            frmWait fWait = new frmWait(message, caption, args, WaitProcess);
            // The timing record is keyed by the type name of the delegate's target (or the declaring
            // type for a static method), so all jobs on one class share a record.
            string timeName = (WaitProcess.Target != null ? WaitProcess.Target.GetType() : WaitProcess.Method.DeclaringType).Name;
            LoadTimeSerializer time = LoadTimeSerializer.Get(timeName);
           
            DateTime now = DateTime.Now;
            // The default record of 9 seconds gives a maximum of 12 ticks.
            fWait.progressBar.Maximum = time.LastLoadTime + 3;

            try
            {
                // Show progress
                fWait.ShowDialog();
                // If error then report it
                if (fWait.Resultexception != null)
                    throw fWait.Resultexception;
                // Save load time
                time.LastLoadTime = (int)DateTime.Now.Subtract(now).TotalSeconds;
                LoadTimeSerializer.Set(time, timeName);
            }
            finally
            {
                // Runs even when the job's exception is rethrown.
                fWait.Dispose();
            }
        }

        /// <summary>
        /// XML-serialized record of one job's last duration in seconds. The public field is what
        /// XmlSerializer writes and reads.
        /// </summary>
        [Serializable]
        public class LoadTimeSerializer
        {
            public int LastLoadTime = 9;
            
            /// <summary>
            /// A missing file or any failure while opening or deserializing returns a new instance
            /// holding the default of 9.
            /// </summary>
            public static frmWait.LoadTimeSerializer Get(string file_name)
            {
                LoadTimeSerializer time = new frmWait.LoadTimeSerializer();
                
                // Check if file exists
                if (!System.IO.File.Exists(time.GetFileNameAndPath(file_name)))
                    return time;

                // Load
                System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(time.GetType());

                try
                {
                    using (System.IO.FileStream reader = new System.IO.FileStream(time.GetFileNameAndPath(file_name), System.IO.FileMode.Open))
                    {
                        try
                        {
                           time  = (LoadTimeSerializer)serializer.Deserialize(reader);
                        }
                        catch (Exception e)
                        {
                            // Passes the failure on to the outer catch, where the default instance
                            // is returned.
                            throw e;
                        }
                        finally
                        {
                            reader.Close();
                        }
                    }
                }
                catch
                {
                    return time;
                }

                return time;
            }

            /// <summary>
            /// Overwrites the file, and write errors are swallowed, so the next Get falls back to
            /// the default.
            /// </summary>
            public static void Set(LoadTimeSerializer time, string file_name)
            {
                // Save
                System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(time.GetType());

                try
                {
                    using (System.IO.FileStream fs = new System.IO.FileStream(time.GetFileNameAndPath(file_name), System.IO.FileMode.Create))
                    {
                        serializer.Serialize(fs, time);
                        fs.Close();
                    }
                }
                catch { }
            }

            private string GetFileNameAndPath(string file_name)
            {
                // Gives one file per name, such as WaitFrm_<name>.xml, in the per-user application
                // data folder.
                return Application.UserAppDataPath + "\\WaitFrm_" + file_name + ".xml";
            }
        }
    }
}
