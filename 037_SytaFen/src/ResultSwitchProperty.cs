/*
 * Shows the summary statistics of a switch calibration result as rows of caption, value and unit
 * labels. SetData casts the result's point list to ResultPointsListSwitch and writes twenty
 * statistics as text. It then fills twenty unit labels, choosing the unit text from the instrument
 * function's display error type. InitializeComponent lays out the labels and hooks
 * BackColorChanged, so the value and unit labels follow the control's background colour. Until
 * SetData runs, the value labels are empty and the unit labels read "[unit]".
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using ValtaRa;
using Constants = ValtaRa.Constants;
using JalriZo;

namespace SytaFen
{
    /// <summary>
    /// Display-only control: every value is a plain Label, so nothing the user does here flows back
    /// into the result.
    /// </summary>
    public class ResultSwitchProperty :System.Windows.Forms.UserControl
    {
        #region Constructor

        /// <summary>
        /// After construction, SetData must still be called before any statistic is shown.
        /// </summary>
        public ResultSwitchProperty()
        {
            //This call is required by the Windows.Forms Designer.
            InitializeComponent();
        }

        #endregion Constructor
        #region Chemical
        #endregion Chemical
        #region Fields
        #endregion Fields

        #region Methods
        /// <summary>
        /// Precondition: result.ResultPoints must be a ResultPointsListSwitch, or each cast throws
        /// InvalidCastException. A null result or InstruFunc throws NullReferenceException, leaving
        /// any labels already written in place.
        /// </summary>
        public void SetData(CalnRepeatResult result, InstrumentFunction InstruFunc)
        {
            // Each line repeats the same cast and writes the value with its default ToString, so
            // the number format follows the current culture and is not rounded here.
            txtMaxSetErr.Text = ((ResultPointsListSwitch)result.ResultPoints).MaxSetDeviation.ToString();
            txtMaxResetErr.Text = ((ResultPointsListSwitch)result.ResultPoints).MaxResetDeviation.ToString();
            txtMaxDeadBand.Text = ((ResultPointsListSwitch)result.ResultPoints).MaxDeadBand.ToString();
            txtMinDeadBand.Text = ((ResultPointsListSwitch)result.ResultPoints).MinDeadBand.ToString();
            txtAvgSet.Text = ((ResultPointsListSwitch)result.ResultPoints).AvgSetPoint.ToString();
            txtAvgReset.Text = ((ResultPointsListSwitch)result.ResultPoints).AvgResetPoint.ToString();
            txtMaxReset.Text = ((ResultPointsListSwitch)result.ResultPoints).MaxResetPoint.ToString();
            txtMaxSet.Text = ((ResultPointsListSwitch)result.ResultPoints).MaxSetPoint.ToString();
            txtResetErrorStdDev.Text = ((ResultPointsListSwitch)result.ResultPoints).ResetPointErrorStdDeviation.ToString();
            txtSetErrorStdDev.Text = ((ResultPointsListSwitch)result.ResultPoints).SetPointErrorStdDeviation.ToString();
            txtAvgDeadband.Text = ((ResultPointsListSwitch)result.ResultPoints).AvgDeadBand.ToString();
            txtAvgResetErr.Text = ((ResultPointsListSwitch)result.ResultPoints).AvgResetDeviation.ToString();
            txtAvgSetErr.Text = ((ResultPointsListSwitch)result.ResultPoints).AvgSetDeviation.ToString();
            txtMaxNegResetErr.Text = ((ResultPointsListSwitch)result.ResultPoints).MaxNegativeResetDeviation.ToString();
            txtMaxNegSetErr.Text = ((ResultPointsListSwitch)result.ResultPoints).MaxNegativeSetDeviation.ToString();
            txtMaxPosResetErr.Text = ((ResultPointsListSwitch)result.ResultPoints).MaxPositiveResetDeviation.ToString();
            txtMaxPosSetErr.Text = ((ResultPointsListSwitch)result.ResultPoints).MaxPositiveSetDeviation.ToString();
            txtMinReset.Text = ((ResultPointsListSwitch)result.ResultPoints).MinResetPoint.ToString();
            txtMinSet.Text = ((ResultPointsListSwitch)result.ResultPoints).MinSetPoint.ToString();
            txtStdDevDeadband.Text = ((ResultPointsListSwitch)result.ResultPoints).StdDevDeadband.ToString();

            // Only the else branch below uses the helper. The absolute case reads the unit
            // straight from the input.
            Helpers helper = new Helpers();
            // The unit labels split into two columns. lblUnit1 to lblUnit10 sit beside the error
            // statistics at x=266: max, positive, negative, average and standard deviation of the
            // set and reset errors. lblUnit11 to lblUnit20 sit beside the set points, reset points
            // and dead bands at x=678.
            if (InstruFunc.ErrCalculation.DisplayErrorType == Constants.MeasErrorTypes.Absolute)
            {
                // With absolute errors, an error is in the same unit as the input, so all twenty
                // labels get the input unit symbol.
                lblUnit1.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit2.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit3.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit4.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit5.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit6.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit7.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit8.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit9.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit10.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit11.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit12.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit13.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit14.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit15.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit16.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit17.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit18.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit19.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit20.Text = InstruFunc.Input.Unit.Symbol.ToString();
            }
            else
            {
                // GetErrTypeUnit is called once and its string is reused for the ten error-column
                // labels.
                string unit = helper.GetErrTypeUnit(InstruFunc);
                lblUnit1.Text = unit;
                lblUnit2.Text = unit;
                lblUnit3.Text = unit;
                lblUnit4.Text = unit;
                lblUnit5.Text = unit;
                lblUnit6.Text = unit;
                lblUnit7.Text = unit;
                lblUnit8.Text = unit;
                lblUnit9.Text = unit;
                lblUnit10.Text = unit;
                // The right column holds measured points and dead bands rather than errors, so it
                // keeps the input unit whatever the error type.
                lblUnit11.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit12.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit13.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit14.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit15.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit16.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit17.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit18.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit19.Text = InstruFunc.Input.Unit.Symbol.ToString();
                lblUnit20.Text = InstruFunc.Input.Unit.Symbol.ToString();
            }
        }
        #endregion Methods
        #region Events
        #endregion Events
        #region Controls


        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Child controls in Controls are disposed by the base class. This method only has to
            // release the designer container, and only on an explicit Dispose call.
            if (disposing)
            {
                // InitializeComponent never assigns components, so this null check is what keeps
                // Dispose from throwing.
                if (components != null)
                {
                    components.Dispose();
                }
            }
            // The base call must run on both the disposing and the finalizer path, so the window
            // handle and child controls are released.
            base.Dispose(disposing);
        }

        #region Component Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            txtMaxResetErr = new System.Windows.Forms.Label();
            lblUnit2 = new System.Windows.Forms.Label();
            txtMaxSetErr = new System.Windows.Forms.Label();
            lblUnit1 = new System.Windows.Forms.Label();
            txtAvgReset = new System.Windows.Forms.Label();
            lblUnit14 = new System.Windows.Forms.Label();
            txtAvgSet = new System.Windows.Forms.Label();
            lblUnit13 = new System.Windows.Forms.Label();
            txtMaxReset = new System.Windows.Forms.Label();
            lblUnit12 = new System.Windows.Forms.Label();
            txtMaxSet = new System.Windows.Forms.Label();
            lblUnit11 = new System.Windows.Forms.Label();
            txtAvgDeadband = new System.Windows.Forms.Label();
            lblUnit20 = new System.Windows.Forms.Label();
            txtStdDevDeadband = new System.Windows.Forms.Label();
            lblUnit19 = new System.Windows.Forms.Label();
            txtMaxDeadBand = new System.Windows.Forms.Label();
            lblUnit18 = new System.Windows.Forms.Label();
            txtMinDeadBand = new System.Windows.Forms.Label();
            lblUnit17 = new System.Windows.Forms.Label();
            txtMinReset = new System.Windows.Forms.Label();
            lblUnit16 = new System.Windows.Forms.Label();
            txtMinSet = new System.Windows.Forms.Label();
            lblUnit15 = new System.Windows.Forms.Label();
            txtResetErrorStdDev = new System.Windows.Forms.Label();
            lblUnit10 = new System.Windows.Forms.Label();
            txtSetErrorStdDev = new System.Windows.Forms.Label();
            lblUnit9 = new System.Windows.Forms.Label();
            txtAvgResetErr = new System.Windows.Forms.Label();
            lblUnit8 = new System.Windows.Forms.Label();
            txtAvgSetErr = new System.Windows.Forms.Label();
            lblUnit7 = new System.Windows.Forms.Label();
            txtMaxNegResetErr = new System.Windows.Forms.Label();
            lblUnit6 = new System.Windows.Forms.Label();
            txtMaxPosResetErr = new System.Windows.Forms.Label();
            lblUnit5 = new System.Windows.Forms.Label();
            txtMaxNegSetErr = new System.Windows.Forms.Label();
            lblUnit4 = new System.Windows.Forms.Label();
            txtMaxPosSetErr = new System.Windows.Forms.Label();
            lblUnit3 = new System.Windows.Forms.Label();
            lblMinReset = new JalriZo.Label();
            lblMinSet = new JalriZo.Label();
            lblAvgResetError = new JalriZo.Label();
            lblAvgSetError = new JalriZo.Label();
            lblMaxNegResetErr = new JalriZo.Label();
            lblMaxPosResetErr = new JalriZo.Label();
            lblMaxNegSetErr = new JalriZo.Label();
            lblMaxPosSetErr = new JalriZo.Label();
            lblAvgDeadband = new JalriZo.Label();
            lblStdDevDeadband = new JalriZo.Label();
            lblResetErrorStdDev = new JalriZo.Label();
            lblSetErrorStdDev = new JalriZo.Label();
            lblMaxDeadBand = new JalriZo.Label();
            lblMinDeadBand = new JalriZo.Label();
            lblMaxResetErr = new JalriZo.Label();
            lblAvgReset = new JalriZo.Label();
            lblAvgSet = new JalriZo.Label();
            lblMaxReset = new JalriZo.Label();
            lblMaxSet = new JalriZo.Label();
            lblMaxSetErr = new JalriZo.Label();
            this.SuspendLayout();
            // 
            // txtMaxResetErr
            // 
            this.txtMaxResetErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxResetErr.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxResetErr.Location = new System.Drawing.Point(180, 29);
            this.txtMaxResetErr.Name = "txtMaxResetErr";
            this.txtMaxResetErr.Size = new System.Drawing.Size(80, 16);
            this.txtMaxResetErr.TabIndex = 4;
            // 
            // lblUnit2
            // 
            this.lblUnit2.AutoEllipsis = true;
            this.lblUnit2.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit2.Location = new System.Drawing.Point(266, 29);
            this.lblUnit2.Name = "lblUnit2";
            this.lblUnit2.Size = new System.Drawing.Size(80, 16);
            this.lblUnit2.TabIndex = 5;
            this.lblUnit2.Text = "[unit]";
            // 
            // txtMaxSetErr
            // 
            this.txtMaxSetErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxSetErr.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxSetErr.Location = new System.Drawing.Point(180, 5);
            this.txtMaxSetErr.Name = "txtMaxSetErr";
            this.txtMaxSetErr.Size = new System.Drawing.Size(80, 16);
            this.txtMaxSetErr.TabIndex = 1;
            // 
            // lblUnit1
            // 
            this.lblUnit1.AutoEllipsis = true;
            this.lblUnit1.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit1.Location = new System.Drawing.Point(266, 5);
            this.lblUnit1.Name = "lblUnit1";
            this.lblUnit1.Size = new System.Drawing.Size(80, 16);
            this.lblUnit1.TabIndex = 2;
            this.lblUnit1.Text = "[unit]";
            // 
            // txtAvgReset
            // 
            this.txtAvgReset.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtAvgReset.BackColor = System.Drawing.SystemColors.Control;
            this.txtAvgReset.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtAvgReset.Location = new System.Drawing.Point(592, 77);
            this.txtAvgReset.Name = "txtAvgReset";
            this.txtAvgReset.Size = new System.Drawing.Size(80, 16);
            this.txtAvgReset.TabIndex = 40;
            // 
            // lblUnit14
            // 
            this.lblUnit14.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit14.AutoEllipsis = true;
            this.lblUnit14.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit14.Location = new System.Drawing.Point(678, 77);
            this.lblUnit14.Name = "lblUnit14";
            this.lblUnit14.Size = new System.Drawing.Size(80, 16);
            this.lblUnit14.TabIndex = 41;
            this.lblUnit14.Text = "[unit]";
            // 
            // txtAvgSet
            // 
            this.txtAvgSet.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtAvgSet.BackColor = System.Drawing.SystemColors.Control;
            this.txtAvgSet.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtAvgSet.Location = new System.Drawing.Point(592, 53);
            this.txtAvgSet.Name = "txtAvgSet";
            this.txtAvgSet.Size = new System.Drawing.Size(80, 16);
            this.txtAvgSet.TabIndex = 37;
            // 
            // lblUnit13
            // 
            this.lblUnit13.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit13.AutoEllipsis = true;
            this.lblUnit13.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit13.Location = new System.Drawing.Point(678, 53);
            this.lblUnit13.Name = "lblUnit13";
            this.lblUnit13.Size = new System.Drawing.Size(80, 16);
            this.lblUnit13.TabIndex = 38;
            this.lblUnit13.Text = "[unit]";
            // 
            // txtMaxReset
            // 
            this.txtMaxReset.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtMaxReset.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxReset.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxReset.Location = new System.Drawing.Point(592, 29);
            this.txtMaxReset.Name = "txtMaxReset";
            this.txtMaxReset.Size = new System.Drawing.Size(80, 16);
            this.txtMaxReset.TabIndex = 34;
            // 
            // lblUnit12
            // 
            this.lblUnit12.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit12.AutoEllipsis = true;
            this.lblUnit12.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit12.Location = new System.Drawing.Point(678, 29);
            this.lblUnit12.Name = "lblUnit12";
            this.lblUnit12.Size = new System.Drawing.Size(80, 16);
            this.lblUnit12.TabIndex = 35;
            this.lblUnit12.Text = "[unit]";
            // 
            // txtMaxSet
            // 
            this.txtMaxSet.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtMaxSet.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxSet.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxSet.Location = new System.Drawing.Point(592, 5);
            this.txtMaxSet.Name = "txtMaxSet";
            this.txtMaxSet.Size = new System.Drawing.Size(80, 16);
            this.txtMaxSet.TabIndex = 31;
            // 
            // lblUnit11
            // 
            this.lblUnit11.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit11.AutoEllipsis = true;
            this.lblUnit11.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit11.Location = new System.Drawing.Point(678, 5);
            this.lblUnit11.Name = "lblUnit11";
            this.lblUnit11.Size = new System.Drawing.Size(80, 16);
            this.lblUnit11.TabIndex = 32;
            this.lblUnit11.Text = "[unit]";
            // 
            // txtAvgDeadband
            // 
            this.txtAvgDeadband.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtAvgDeadband.BackColor = System.Drawing.SystemColors.Control;
            this.txtAvgDeadband.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtAvgDeadband.Location = new System.Drawing.Point(592, 221);
            this.txtAvgDeadband.Name = "txtAvgDeadband";
            this.txtAvgDeadband.Size = new System.Drawing.Size(80, 16);
            this.txtAvgDeadband.TabIndex = 58;
            // 
            // lblUnit20
            // 
            this.lblUnit20.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit20.AutoEllipsis = true;
            this.lblUnit20.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit20.Location = new System.Drawing.Point(678, 221);
            this.lblUnit20.Name = "lblUnit20";
            this.lblUnit20.Size = new System.Drawing.Size(80, 16);
            this.lblUnit20.TabIndex = 59;
            this.lblUnit20.Text = "[unit]";
            // 
            // txtStdDevDeadband
            // 
            this.txtStdDevDeadband.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtStdDevDeadband.BackColor = System.Drawing.SystemColors.Control;
            this.txtStdDevDeadband.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtStdDevDeadband.Location = new System.Drawing.Point(592, 197);
            this.txtStdDevDeadband.Name = "txtStdDevDeadband";
            this.txtStdDevDeadband.Size = new System.Drawing.Size(80, 16);
            this.txtStdDevDeadband.TabIndex = 55;
            // 
            // lblUnit19
            // 
            this.lblUnit19.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit19.AutoEllipsis = true;
            this.lblUnit19.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit19.Location = new System.Drawing.Point(678, 197);
            this.lblUnit19.Name = "lblUnit19";
            this.lblUnit19.Size = new System.Drawing.Size(80, 16);
            this.lblUnit19.TabIndex = 56;
            this.lblUnit19.Text = "[unit]";
            // 
            // txtMaxDeadBand
            // 
            this.txtMaxDeadBand.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtMaxDeadBand.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxDeadBand.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxDeadBand.Location = new System.Drawing.Point(592, 173);
            this.txtMaxDeadBand.Name = "txtMaxDeadBand";
            this.txtMaxDeadBand.Size = new System.Drawing.Size(80, 16);
            this.txtMaxDeadBand.TabIndex = 52;
            // 
            // lblUnit18
            // 
            this.lblUnit18.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit18.AutoEllipsis = true;
            this.lblUnit18.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit18.Location = new System.Drawing.Point(678, 173);
            this.lblUnit18.Name = "lblUnit18";
            this.lblUnit18.Size = new System.Drawing.Size(80, 16);
            this.lblUnit18.TabIndex = 53;
            this.lblUnit18.Text = "[unit]";
            // 
            // txtMinDeadBand
            // 
            this.txtMinDeadBand.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtMinDeadBand.BackColor = System.Drawing.SystemColors.Control;
            this.txtMinDeadBand.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMinDeadBand.Location = new System.Drawing.Point(592, 149);
            this.txtMinDeadBand.Name = "txtMinDeadBand";
            this.txtMinDeadBand.Size = new System.Drawing.Size(80, 16);
            this.txtMinDeadBand.TabIndex = 49;
            // 
            // lblUnit17
            // 
            this.lblUnit17.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit17.AutoEllipsis = true;
            this.lblUnit17.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit17.Location = new System.Drawing.Point(678, 149);
            this.lblUnit17.Name = "lblUnit17";
            this.lblUnit17.Size = new System.Drawing.Size(80, 16);
            this.lblUnit17.TabIndex = 50;
            this.lblUnit17.Text = "[unit]";
            // 
            // txtMinReset
            // 
            this.txtMinReset.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtMinReset.BackColor = System.Drawing.SystemColors.Control;
            this.txtMinReset.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMinReset.Location = new System.Drawing.Point(592, 125);
            this.txtMinReset.Name = "txtMinReset";
            this.txtMinReset.Size = new System.Drawing.Size(80, 16);
            this.txtMinReset.TabIndex = 46;
            // 
            // lblUnit16
            // 
            this.lblUnit16.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit16.AutoEllipsis = true;
            this.lblUnit16.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit16.Location = new System.Drawing.Point(678, 125);
            this.lblUnit16.Name = "lblUnit16";
            this.lblUnit16.Size = new System.Drawing.Size(80, 16);
            this.lblUnit16.TabIndex = 47;
            this.lblUnit16.Text = "[unit]";
            // 
            // txtMinSet
            // 
            this.txtMinSet.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.txtMinSet.BackColor = System.Drawing.SystemColors.Control;
            this.txtMinSet.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMinSet.Location = new System.Drawing.Point(592, 101);
            this.txtMinSet.Name = "txtMinSet";
            this.txtMinSet.Size = new System.Drawing.Size(80, 16);
            this.txtMinSet.TabIndex = 43;
            // 
            // lblUnit15
            // 
            this.lblUnit15.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblUnit15.AutoEllipsis = true;
            this.lblUnit15.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit15.Location = new System.Drawing.Point(678, 101);
            this.lblUnit15.Name = "lblUnit15";
            this.lblUnit15.Size = new System.Drawing.Size(80, 16);
            this.lblUnit15.TabIndex = 44;
            this.lblUnit15.Text = "[unit]";
            // 
            // txtResetErrorStdDev
            // 
            this.txtResetErrorStdDev.BackColor = System.Drawing.SystemColors.Control;
            this.txtResetErrorStdDev.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtResetErrorStdDev.Location = new System.Drawing.Point(180, 221);
            this.txtResetErrorStdDev.Name = "txtResetErrorStdDev";
            this.txtResetErrorStdDev.Size = new System.Drawing.Size(80, 16);
            this.txtResetErrorStdDev.TabIndex = 28;
            // 
            // lblUnit10
            // 
            this.lblUnit10.AutoEllipsis = true;
            this.lblUnit10.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit10.Location = new System.Drawing.Point(266, 221);
            this.lblUnit10.Name = "lblUnit10";
            this.lblUnit10.Size = new System.Drawing.Size(80, 16);
            this.lblUnit10.TabIndex = 29;
            this.lblUnit10.Text = "[unit]";
            // 
            // txtSetErrorStdDev
            // 
            this.txtSetErrorStdDev.BackColor = System.Drawing.SystemColors.Control;
            this.txtSetErrorStdDev.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtSetErrorStdDev.Location = new System.Drawing.Point(180, 197);
            this.txtSetErrorStdDev.Name = "txtSetErrorStdDev";
            this.txtSetErrorStdDev.Size = new System.Drawing.Size(80, 16);
            this.txtSetErrorStdDev.TabIndex = 25;
            // 
            // lblUnit9
            // 
            this.lblUnit9.AutoEllipsis = true;
            this.lblUnit9.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit9.Location = new System.Drawing.Point(266, 197);
            this.lblUnit9.Name = "lblUnit9";
            this.lblUnit9.Size = new System.Drawing.Size(80, 16);
            this.lblUnit9.TabIndex = 26;
            this.lblUnit9.Text = "[unit]";
            // 
            // txtAvgResetErr
            // 
            this.txtAvgResetErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtAvgResetErr.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtAvgResetErr.Location = new System.Drawing.Point(180, 173);
            this.txtAvgResetErr.Name = "txtAvgResetErr";
            this.txtAvgResetErr.Size = new System.Drawing.Size(80, 16);
            this.txtAvgResetErr.TabIndex = 22;
            // 
            // lblUnit8
            // 
            this.lblUnit8.AutoEllipsis = true;
            this.lblUnit8.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit8.Location = new System.Drawing.Point(266, 173);
            this.lblUnit8.Name = "lblUnit8";
            this.lblUnit8.Size = new System.Drawing.Size(80, 16);
            this.lblUnit8.TabIndex = 23;
            this.lblUnit8.Text = "[unit]";
            // 
            // txtAvgSetErr
            // 
            this.txtAvgSetErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtAvgSetErr.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtAvgSetErr.Location = new System.Drawing.Point(180, 149);
            this.txtAvgSetErr.Name = "txtAvgSetErr";
            this.txtAvgSetErr.Size = new System.Drawing.Size(80, 16);
            this.txtAvgSetErr.TabIndex = 19;
            // 
            // lblUnit7
            // 
            this.lblUnit7.AutoEllipsis = true;
            this.lblUnit7.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit7.Location = new System.Drawing.Point(266, 149);
            this.lblUnit7.Name = "lblUnit7";
            this.lblUnit7.Size = new System.Drawing.Size(80, 16);
            this.lblUnit7.TabIndex = 20;
            this.lblUnit7.Text = "[unit]";
            // 
            // txtMaxNegResetErr
            // 
            this.txtMaxNegResetErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxNegResetErr.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxNegResetErr.Location = new System.Drawing.Point(180, 125);
            this.txtMaxNegResetErr.Name = "txtMaxNegResetErr";
            this.txtMaxNegResetErr.Size = new System.Drawing.Size(80, 16);
            this.txtMaxNegResetErr.TabIndex = 16;
            // 
            // lblUnit6
            // 
            this.lblUnit6.AutoEllipsis = true;
            this.lblUnit6.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit6.Location = new System.Drawing.Point(266, 125);
            this.lblUnit6.Name = "lblUnit6";
            this.lblUnit6.Size = new System.Drawing.Size(80, 16);
            this.lblUnit6.TabIndex = 17;
            this.lblUnit6.Text = "[unit]";
            // 
            // txtMaxPosResetErr
            // 
            this.txtMaxPosResetErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxPosResetErr.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxPosResetErr.Location = new System.Drawing.Point(180, 101);
            this.txtMaxPosResetErr.Name = "txtMaxPosResetErr";
            this.txtMaxPosResetErr.Size = new System.Drawing.Size(80, 16);
            this.txtMaxPosResetErr.TabIndex = 13;
            // 
            // lblUnit5
            // 
            this.lblUnit5.AutoEllipsis = true;
            this.lblUnit5.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit5.Location = new System.Drawing.Point(266, 101);
            this.lblUnit5.Name = "lblUnit5";
            this.lblUnit5.Size = new System.Drawing.Size(80, 16);
            this.lblUnit5.TabIndex = 14;
            this.lblUnit5.Text = "[unit]";
            // 
            // txtMaxNegSetErr
            // 
            this.txtMaxNegSetErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxNegSetErr.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxNegSetErr.Location = new System.Drawing.Point(180, 77);
            this.txtMaxNegSetErr.Name = "txtMaxNegSetErr";
            this.txtMaxNegSetErr.Size = new System.Drawing.Size(80, 16);
            this.txtMaxNegSetErr.TabIndex = 10;
            // 
            // lblUnit4
            // 
            this.lblUnit4.AutoEllipsis = true;
            this.lblUnit4.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit4.Location = new System.Drawing.Point(266, 77);
            this.lblUnit4.Name = "lblUnit4";
            this.lblUnit4.Size = new System.Drawing.Size(80, 16);
            this.lblUnit4.TabIndex = 11;
            this.lblUnit4.Text = "[unit]";
            // 
            // txtMaxPosSetErr
            // 
            this.txtMaxPosSetErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxPosSetErr.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxPosSetErr.Location = new System.Drawing.Point(180, 53);
            this.txtMaxPosSetErr.Name = "txtMaxPosSetErr";
            this.txtMaxPosSetErr.Size = new System.Drawing.Size(80, 16);
            this.txtMaxPosSetErr.TabIndex = 7;
            // 
            // lblUnit3
            // 
            this.lblUnit3.AutoEllipsis = true;
            this.lblUnit3.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit3.Location = new System.Drawing.Point(266, 53);
            this.lblUnit3.Name = "lblUnit3";
            this.lblUnit3.Size = new System.Drawing.Size(80, 16);
            this.lblUnit3.TabIndex = 8;
            this.lblUnit3.Text = "[unit]";
            // 
            // lblMinReset
            // 
            this.lblMinReset.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblMinReset.AutoEllipsis = true;
            this.lblMinReset.BxParallelParentField = null;
            this.lblMinReset.BxPreviousField = null;
            this.lblMinReset.Location = new System.Drawing.Point(422, 125);
            this.lblMinReset.Name = "lblMinReset";
            this.lblMinReset.Size = new System.Drawing.Size(170, 16);
            this.lblMinReset.TabIndex = 45;
            this.lblMinReset.Text = "Min Reset Point";
            // 
            // lblMinSet
            // 
            this.lblMinSet.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblMinSet.AutoEllipsis = true;
            this.lblMinSet.BxParallelParentField = null;
            this.lblMinSet.BxPreviousField = null;
            this.lblMinSet.Location = new System.Drawing.Point(422, 101);
            this.lblMinSet.Name = "lblMinSet";
            this.lblMinSet.Size = new System.Drawing.Size(170, 16);
            this.lblMinSet.TabIndex = 42;
            this.lblMinSet.Text = "Min Set Point";
            // 
            // lblAvgResetError
            // 
            this.lblAvgResetError.AutoEllipsis = true;
            this.lblAvgResetError.BxParallelParentField = null;
            this.lblAvgResetError.BxPreviousField = null;
            this.lblAvgResetError.Location = new System.Drawing.Point(10, 173);
            this.lblAvgResetError.Name = "lblAvgResetError";
            this.lblAvgResetError.Size = new System.Drawing.Size(170, 16);
            this.lblAvgResetError.TabIndex = 21;
            this.lblAvgResetError.Text = "Average Reset Error";
            // 
            // lblAvgSetError
            // 
            this.lblAvgSetError.AutoEllipsis = true;
            this.lblAvgSetError.BxParallelParentField = null;
            this.lblAvgSetError.BxPreviousField = null;
            this.lblAvgSetError.Location = new System.Drawing.Point(10, 149);
            this.lblAvgSetError.Name = "lblAvgSetError";
            this.lblAvgSetError.Size = new System.Drawing.Size(170, 16);
            this.lblAvgSetError.TabIndex = 18;
            this.lblAvgSetError.Text = "Average Set Error";
            // 
            // lblMaxNegResetErr
            // 
            this.lblMaxNegResetErr.AutoEllipsis = true;
            this.lblMaxNegResetErr.BxParallelParentField = null;
            this.lblMaxNegResetErr.BxPreviousField = null;
            this.lblMaxNegResetErr.Location = new System.Drawing.Point(10, 125);
            this.lblMaxNegResetErr.Name = "lblMaxNegResetErr";
            this.lblMaxNegResetErr.Size = new System.Drawing.Size(170, 16);
            this.lblMaxNegResetErr.TabIndex = 15;
            this.lblMaxNegResetErr.Text = "Max Negative Reset Error";
            // 
            // lblMaxPosResetErr
            // 
            this.lblMaxPosResetErr.AutoEllipsis = true;
            this.lblMaxPosResetErr.BxParallelParentField = null;
            this.lblMaxPosResetErr.BxPreviousField = null;
            this.lblMaxPosResetErr.Location = new System.Drawing.Point(10, 101);
            this.lblMaxPosResetErr.Name = "lblMaxPosResetErr";
            this.lblMaxPosResetErr.Size = new System.Drawing.Size(170, 16);
            this.lblMaxPosResetErr.TabIndex = 12;
            this.lblMaxPosResetErr.Text = "Max Positive Reset Error";
            // 
            // lblMaxNegSetErr
            // 
            this.lblMaxNegSetErr.AutoEllipsis = true;
            this.lblMaxNegSetErr.BxParallelParentField = null;
            this.lblMaxNegSetErr.BxPreviousField = null;
            this.lblMaxNegSetErr.Location = new System.Drawing.Point(10, 77);
            this.lblMaxNegSetErr.Name = "lblMaxNegSetErr";
            this.lblMaxNegSetErr.Size = new System.Drawing.Size(170, 16);
            this.lblMaxNegSetErr.TabIndex = 9;
            this.lblMaxNegSetErr.Text = "Max Negative Set Error";
            // 
            // lblMaxPosSetErr
            // 
            this.lblMaxPosSetErr.AutoEllipsis = true;
            this.lblMaxPosSetErr.BxParallelParentField = null;
            this.lblMaxPosSetErr.BxPreviousField = null;
            this.lblMaxPosSetErr.Location = new System.Drawing.Point(10, 53);
            this.lblMaxPosSetErr.Name = "lblMaxPosSetErr";
            this.lblMaxPosSetErr.Size = new System.Drawing.Size(170, 16);
            this.lblMaxPosSetErr.TabIndex = 6;
            this.lblMaxPosSetErr.Text = "Max Positive Set Error";
            // 
            // lblAvgDeadband
            // 
            this.lblAvgDeadband.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblAvgDeadband.AutoEllipsis = true;
            this.lblAvgDeadband.BxParallelParentField = null;
            this.lblAvgDeadband.BxPreviousField = null;
            this.lblAvgDeadband.Location = new System.Drawing.Point(422, 221);
            this.lblAvgDeadband.Name = "lblAvgDeadband";
            this.lblAvgDeadband.Size = new System.Drawing.Size(170, 16);
            this.lblAvgDeadband.TabIndex = 57;
            this.lblAvgDeadband.Text = "Average Dead Band";
            // 
            // lblStdDevDeadband
            // 
            this.lblStdDevDeadband.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblStdDevDeadband.AutoEllipsis = true;
            this.lblStdDevDeadband.BxParallelParentField = null;
            this.lblStdDevDeadband.BxPreviousField = null;
            this.lblStdDevDeadband.Location = new System.Drawing.Point(422, 197);
            this.lblStdDevDeadband.Name = "lblStdDevDeadband";
            this.lblStdDevDeadband.Size = new System.Drawing.Size(170, 16);
            this.lblStdDevDeadband.TabIndex = 54;
            this.lblStdDevDeadband.Text = "Std. Deviation Dead Band";
            // 
            // lblResetErrorStdDev
            // 
            this.lblResetErrorStdDev.AutoEllipsis = true;
            this.lblResetErrorStdDev.BxParallelParentField = null;
            this.lblResetErrorStdDev.BxPreviousField = null;
            this.lblResetErrorStdDev.Location = new System.Drawing.Point(10, 221);
            this.lblResetErrorStdDev.Name = "lblResetErrorStdDev";
            this.lblResetErrorStdDev.Size = new System.Drawing.Size(170, 16);
            this.lblResetErrorStdDev.TabIndex = 27;
            this.lblResetErrorStdDev.Text = "Reset Error Std. Deviation";
            // 
            // lblSetErrorStdDev
            // 
            this.lblSetErrorStdDev.AutoEllipsis = true;
            this.lblSetErrorStdDev.BxParallelParentField = null;
            this.lblSetErrorStdDev.BxPreviousField = null;
            this.lblSetErrorStdDev.Location = new System.Drawing.Point(10, 197);
            this.lblSetErrorStdDev.Name = "lblSetErrorStdDev";
            this.lblSetErrorStdDev.Size = new System.Drawing.Size(170, 16);
            this.lblSetErrorStdDev.TabIndex = 24;
            this.lblSetErrorStdDev.Text = "Set Error Std. Deviation";
            // 
            // lblMaxDeadBand
            // 
            this.lblMaxDeadBand.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblMaxDeadBand.AutoEllipsis = true;
            this.lblMaxDeadBand.BxParallelParentField = null;
            this.lblMaxDeadBand.BxPreviousField = null;
            this.lblMaxDeadBand.Location = new System.Drawing.Point(422, 173);
            this.lblMaxDeadBand.Name = "lblMaxDeadBand";
            this.lblMaxDeadBand.Size = new System.Drawing.Size(170, 16);
            this.lblMaxDeadBand.TabIndex = 51;
            this.lblMaxDeadBand.Text = "Max Dead Band";
            // 
            // lblMinDeadBand
            // 
            this.lblMinDeadBand.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblMinDeadBand.AutoEllipsis = true;
            this.lblMinDeadBand.BxParallelParentField = null;
            this.lblMinDeadBand.BxPreviousField = null;
            this.lblMinDeadBand.Location = new System.Drawing.Point(422, 149);
            this.lblMinDeadBand.Name = "lblMinDeadBand";
            this.lblMinDeadBand.Size = new System.Drawing.Size(170, 16);
            this.lblMinDeadBand.TabIndex = 48;
            this.lblMinDeadBand.Text = "Min Dead Band";
            // 
            // lblMaxResetErr
            // 
            this.lblMaxResetErr.AutoEllipsis = true;
            this.lblMaxResetErr.BxParallelParentField = null;
            this.lblMaxResetErr.BxPreviousField = null;
            this.lblMaxResetErr.Location = new System.Drawing.Point(10, 29);
            this.lblMaxResetErr.Name = "lblMaxResetErr";
            this.lblMaxResetErr.Size = new System.Drawing.Size(170, 16);
            this.lblMaxResetErr.TabIndex = 3;
            this.lblMaxResetErr.Text = "Max Reset Error";
            // 
            // lblAvgReset
            // 
            this.lblAvgReset.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblAvgReset.AutoEllipsis = true;
            this.lblAvgReset.BxParallelParentField = null;
            this.lblAvgReset.BxPreviousField = null;
            this.lblAvgReset.Location = new System.Drawing.Point(422, 77);
            this.lblAvgReset.Name = "lblAvgReset";
            this.lblAvgReset.Size = new System.Drawing.Size(170, 16);
            this.lblAvgReset.TabIndex = 39;
            this.lblAvgReset.Text = "Average Reset Point";
            // 
            // lblAvgSet
            // 
            this.lblAvgSet.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblAvgSet.AutoEllipsis = true;
            this.lblAvgSet.BxParallelParentField = null;
            this.lblAvgSet.BxPreviousField = null;
            this.lblAvgSet.Location = new System.Drawing.Point(422, 53);
            this.lblAvgSet.Name = "lblAvgSet";
            this.lblAvgSet.Size = new System.Drawing.Size(170, 16);
            this.lblAvgSet.TabIndex = 36;
            this.lblAvgSet.Text = "Average Set Point";
            // 
            // lblMaxReset
            // 
            this.lblMaxReset.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblMaxReset.AutoEllipsis = true;
            this.lblMaxReset.BxParallelParentField = null;
            this.lblMaxReset.BxPreviousField = null;
            this.lblMaxReset.Location = new System.Drawing.Point(422, 29);
            this.lblMaxReset.Name = "lblMaxReset";
            this.lblMaxReset.Size = new System.Drawing.Size(170, 16);
            this.lblMaxReset.TabIndex = 33;
            this.lblMaxReset.Text = "Max Reset Point";
            // 
            // lblMaxSet
            // 
            this.lblMaxSet.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Right)));
            this.lblMaxSet.AutoEllipsis = true;
            this.lblMaxSet.BxParallelParentField = null;
            this.lblMaxSet.BxPreviousField = null;
            this.lblMaxSet.Location = new System.Drawing.Point(422, 5);
            this.lblMaxSet.Name = "lblMaxSet";
            this.lblMaxSet.Size = new System.Drawing.Size(170, 16);
            this.lblMaxSet.TabIndex = 30;
            this.lblMaxSet.Text = "Max Set Point";
            // 
            // lblMaxSetErr
            // 
            this.lblMaxSetErr.AutoEllipsis = true;
            this.lblMaxSetErr.BxParallelParentField = null;
            this.lblMaxSetErr.BxPreviousField = null;
            this.lblMaxSetErr.Location = new System.Drawing.Point(10, 5);
            this.lblMaxSetErr.Name = "lblMaxSetErr";
            this.lblMaxSetErr.Size = new System.Drawing.Size(170, 16);
            this.lblMaxSetErr.TabIndex = 0;
            this.lblMaxSetErr.Text = "Max Set Error";
            // 
            // ResultSwitchProperty
            // 
            this.Controls.Add(this.lblUnit16);
            this.Controls.Add(this.lblUnit15);
            this.Controls.Add(this.lblUnit8);
            this.Controls.Add(this.lblUnit7);
            this.Controls.Add(this.lblUnit20);
            this.Controls.Add(this.lblUnit19);
            this.Controls.Add(this.lblUnit10);
            this.Controls.Add(this.lblUnit9);
            this.Controls.Add(this.lblUnit18);
            this.Controls.Add(this.lblUnit17);
            this.Controls.Add(this.lblUnit6);
            this.Controls.Add(this.lblUnit5);
            this.Controls.Add(this.lblUnit4);
            this.Controls.Add(this.lblUnit3);
            this.Controls.Add(this.lblUnit14);
            this.Controls.Add(this.lblUnit13);
            this.Controls.Add(this.lblUnit12);
            this.Controls.Add(this.lblUnit11);
            this.Controls.Add(this.lblUnit2);
            this.Controls.Add(this.lblUnit1);
            this.Controls.Add(this.lblMinReset);
            this.Controls.Add(this.lblMinSet);
            this.Controls.Add(this.lblAvgResetError);
            this.Controls.Add(this.lblAvgSetError);
            this.Controls.Add(this.txtMinReset);
            this.Controls.Add(this.txtAvgSetErr);
            this.Controls.Add(this.txtMinSet);
            this.Controls.Add(this.txtAvgResetErr);
            this.Controls.Add(this.txtMaxPosSetErr);
            this.Controls.Add(this.txtMaxPosResetErr);
            this.Controls.Add(this.txtMaxNegSetErr);
            this.Controls.Add(this.txtMaxNegResetErr);
            this.Controls.Add(this.lblMaxNegResetErr);
            this.Controls.Add(this.lblMaxPosResetErr);
            this.Controls.Add(this.lblMaxNegSetErr);
            this.Controls.Add(this.lblMaxPosSetErr);
            this.Controls.Add(this.txtAvgDeadband);
            this.Controls.Add(this.txtStdDevDeadband);
            this.Controls.Add(this.txtResetErrorStdDev);
            this.Controls.Add(this.txtSetErrorStdDev);
            this.Controls.Add(this.txtMaxDeadBand);
            this.Controls.Add(this.txtMinDeadBand);
            this.Controls.Add(this.txtMaxResetErr);
            this.Controls.Add(this.txtMaxSetErr);
            this.Controls.Add(this.txtAvgReset);
            this.Controls.Add(this.txtAvgSet);
            this.Controls.Add(this.txtMaxSet);
            this.Controls.Add(this.txtMaxReset);
            this.Controls.Add(this.lblAvgDeadband);
            this.Controls.Add(this.lblStdDevDeadband);
            this.Controls.Add(this.lblResetErrorStdDev);
            this.Controls.Add(this.lblSetErrorStdDev);
            this.Controls.Add(this.lblMaxDeadBand);
            this.Controls.Add(this.lblMinDeadBand);
            this.Controls.Add(this.lblMaxResetErr);
            this.Controls.Add(this.lblAvgReset);
            this.Controls.Add(this.lblAvgSet);
            this.Controls.Add(this.lblMaxReset);
            this.Controls.Add(this.lblMaxSet);
            this.Controls.Add(this.lblMaxSetErr);
            this.Name = "ResultSwitchProperty";
            this.Size = new System.Drawing.Size(812, 248);
            this.BackColorChanged += new System.EventHandler(this.ResultSwitchProperty_BackColorChanged);
            this.ResumeLayout(false);

        }
        #endregion
        #region Component Designer declaration
        /// <summary>
        /// Fields with a txt prefix are System.Windows.Forms.Label value displays, not text boxes.
        /// Captions use JalriZo.Label. The protected and internal modifiers let derived controls or
        /// the same assembly reach these fields, while the unit labels stay private.
        /// </summary>
        protected System.Windows.Forms.Label txtMaxResetErr;
        protected JalriZo.Label lblMaxDeadBand;
        protected JalriZo.Label lblMinDeadBand;
        internal JalriZo.Label lblMaxResetErr;
        internal JalriZo.Label lblAvgReset;
        internal JalriZo.Label lblAvgSet;
        internal JalriZo.Label lblMaxReset;
        internal JalriZo.Label lblMaxSet;
        internal JalriZo.Label lblMaxSetErr;
        protected System.Windows.Forms.Label txtMaxSetErr;
        protected System.Windows.Forms.Label txtMaxReset;
        protected System.Windows.Forms.Label txtAvgReset;
        protected System.Windows.Forms.Label txtAvgSet;
        protected System.Windows.Forms.Label txtMaxSet;
        protected System.Windows.Forms.Label txtMaxDeadBand;
        protected System.Windows.Forms.Label txtMinDeadBand;
        /// <summary>
        /// lblUnit1 to lblUnit20 are numbered by layout position, not by field order here. 1 to 10
        /// run down the left column and 11 to 20 down the right one, each row matching the value
        /// label on its left.
        /// </summary>
        private System.Windows.Forms.Label lblUnit1;
        private System.Windows.Forms.Label lblUnit2;
        protected System.Windows.Forms.Label txtResetErrorStdDev;
        protected System.Windows.Forms.Label txtSetErrorStdDev;
        internal JalriZo.Label lblResetErrorStdDev;
        internal JalriZo.Label lblSetErrorStdDev;
        private System.Windows.Forms.Label lblUnit14;
        private System.Windows.Forms.Label lblUnit13;
        private System.Windows.Forms.Label lblUnit11;
        private System.Windows.Forms.Label lblUnit12;
        protected System.Windows.Forms.Label txtAvgDeadband;
        protected System.Windows.Forms.Label txtStdDevDeadband;
        protected JalriZo.Label lblAvgDeadband;
        protected JalriZo.Label lblStdDevDeadband;
        private System.Windows.Forms.Label lblUnit20;
        private System.Windows.Forms.Label lblUnit19;
        private System.Windows.Forms.Label lblUnit18;
        private System.Windows.Forms.Label lblUnit17;
        private System.Windows.Forms.Label lblUnit16;
        private System.Windows.Forms.Label lblUnit15;
        protected System.Windows.Forms.Label txtAvgResetErr;
        protected System.Windows.Forms.Label txtMinSet;
        protected System.Windows.Forms.Label txtAvgSetErr;
        protected System.Windows.Forms.Label txtMinReset;
        protected JalriZo.Label lblMinSet;
        protected JalriZo.Label lblMinReset;
        internal JalriZo.Label lblAvgResetError;
        internal JalriZo.Label lblAvgSetError;
        private System.Windows.Forms.Label lblUnit10;
        private System.Windows.Forms.Label lblUnit9;
        private System.Windows.Forms.Label lblUnit7;
        private System.Windows.Forms.Label lblUnit6;
        private System.Windows.Forms.Label lblUnit5;
        private System.Windows.Forms.Label lblUnit4;
        private System.Windows.Forms.Label lblUnit3;
        private System.Windows.Forms.Label lblUnit8;
        protected System.Windows.Forms.Label txtMaxNegResetErr;
        protected System.Windows.Forms.Label txtMaxNegSetErr;
        protected System.Windows.Forms.Label txtMaxPosResetErr;
        protected System.Windows.Forms.Label txtMaxPosSetErr;
        internal JalriZo.Label lblMaxNegResetErr;
        internal JalriZo.Label lblMaxPosResetErr;
        internal JalriZo.Label lblMaxNegSetErr;
        internal JalriZo.Label lblMaxPosSetErr;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components;
        #endregion

        /// <summary>
        /// The designer sets BackColor explicitly on every value and unit label, so they no longer
        /// inherit the parent's colour. This handler copies the new colour onto them instead. The
        /// caption labels are not touched here.
        /// </summary>
        private void ResultSwitchProperty_BackColorChanged(object sender, EventArgs e)
        {
            // Unit labels first. When a unit label is added to the layout, it must also be added
            // here, or it keeps the old background.
            lblUnit1.BackColor = BackColor;
            lblUnit2.BackColor = BackColor;
            lblUnit3.BackColor = BackColor;
            lblUnit4.BackColor = BackColor;
            lblUnit5.BackColor = BackColor;
            lblUnit6.BackColor = BackColor;
            lblUnit7.BackColor = BackColor;
            lblUnit8.BackColor = BackColor;
            lblUnit9.BackColor = BackColor;
            lblUnit10.BackColor = BackColor;
            lblUnit11.BackColor = BackColor;
            lblUnit11.BackColor = BackColor;
            lblUnit12.BackColor = BackColor;
            lblUnit13.BackColor = BackColor;
            lblUnit14.BackColor = BackColor;
            lblUnit15.BackColor = BackColor;
            lblUnit16.BackColor = BackColor;
            lblUnit17.BackColor = BackColor;
            lblUnit18.BackColor = BackColor;
            lblUnit19.BackColor = BackColor;
            lblUnit20.BackColor = BackColor;

            // Value labels get the same colour so each row reads as one band. All twenty value
            // labels are covered, matching the twenty written in SetData.
            txtMaxSetErr.BackColor = BackColor;
            txtMaxResetErr.BackColor = BackColor;
            txtMaxDeadBand.BackColor = BackColor;
            txtMinDeadBand.BackColor = BackColor;
            txtAvgSet.BackColor = BackColor;
            txtAvgReset.BackColor = BackColor;
            txtMaxReset.BackColor = BackColor;
            txtMaxSet.BackColor = BackColor;
            txtResetErrorStdDev.BackColor = BackColor;
            txtSetErrorStdDev.BackColor = BackColor;
            txtAvgDeadband.BackColor = BackColor;
            txtAvgResetErr.BackColor = BackColor;
            txtAvgSetErr.BackColor = BackColor;
            txtMaxNegResetErr.BackColor = BackColor;
            txtMaxNegSetErr.BackColor = BackColor;
            txtMaxPosResetErr.BackColor = BackColor;
            txtMaxPosSetErr.BackColor = BackColor;
            txtMinReset.BackColor = BackColor;
            txtMinSet.BackColor = BackColor;
            txtStdDevDeadband.BackColor = BackColor;
        }
        #endregion Controls
    }
}
