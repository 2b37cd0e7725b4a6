namespace MileRia
{
    public partial class EnvConditionsView : System.Windows.Forms.UserControl
    {
        private System.Windows.Forms.ComboBox cboTemperatureUnit;

        private System.Windows.Forms.Label lblRJTempUnit;

        private JalriZo.Label lblRJTemp;

        private System.Windows.Forms.TextBox txtRJTemp;

        private System.Windows.Forms.ComboBox cboPresUnit;

        private System.Windows.Forms.Label lblOutCalTempUnit;

        private System.Windows.Forms.Label lblOutCalTemperature;

        private System.Windows.Forms.TextBox txtOutCalTemp;

        private JalriZo.Label lblNote;

        private System.Windows.Forms.TextBox txtNote;

        private System.Windows.Forms.Label lblHumidityUnit;

        private System.Windows.Forms.Label lblInCalTempUnit;

        private System.Windows.Forms.Label lblInCalTemperature;

        private System.Windows.Forms.TextBox txtInCalTemp;

        private JalriZo.Label lblEnvhumidity;

        private System.Windows.Forms.TextBox txtEnvhumidity;

        private JalriZo.Label lblEnvPRess;

        private System.Windows.Forms.TextBox txtEnvPress;

        private JalriZo.Label lblEnvTemp;

        private System.Windows.Forms.TextBox txtEnvTemp;

        private JalriZo.Label lblInstruTemp;

        private System.Windows.Forms.TextBox txtInstruTemp;

        private System.ComponentModel.Container components;

        private ValtaRa.CalnRepeatResult _repeatResult;

        private ValleRo.IInstrumentServices instrumentServices;

        private SytaFen.UncertaintyVariables InputUncertaintyVariables;

        private SytaFen.UncertaintyVariables OutputUncertaintyVariables;

        private JalriZo.Label lblFreeText1;

        private System.Windows.Forms.TextBox txtFreeText1;

        private System.Windows.Forms.CheckBox chkFreeCheck1;

        private JalriZo.Label lblFreeCheck1;

        private JalriZo.Label lblFreeCheck2;

        private System.Windows.Forms.CheckBox chkFreeCheck2;

        private JalriZo.Label lblFreeCheck4;

        private System.Windows.Forms.CheckBox chkFreeCheck4;

        private JalriZo.Label lblFreeCheck3;

        private System.Windows.Forms.CheckBox chkFreeCheck3;

        private JalriZo.Label lblFreeCheck5;

        private System.Windows.Forms.CheckBox chkFreeCheck5;

        private JalriZo.Label lblFreeText2;

        private System.Windows.Forms.TextBox txtFreeText2;

        private JalriZo.Label lblFreeText3;

        private System.Windows.Forms.TextBox txtFreeText3;

        private JalriZo.Label lblFreeText4;

        private System.Windows.Forms.TextBox txtFreeText4;

        private JalriZo.Label lblFreeText5;

        private System.Windows.Forms.TextBox txtFreeText5;

        private System.Windows.Forms.Label lblInstruTempUnit;

        private System.Windows.Forms.Label lblEnvTemp2Unit;

        private JalriZo.Label lblEnvTemp2;

        private System.Windows.Forms.TextBox txtEnvTemp2;

        private bool RjTempVisible;

        public EnvConditionsView()
        {
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.cboTemperatureUnit = new System.Windows.Forms.ComboBox();
            this.lblRJTempUnit = new System.Windows.Forms.Label();
            this.lblRJTemp = new JalriZo.Label();
            this.txtRJTemp = new System.Windows.Forms.TextBox();
            this.cboPresUnit = new System.Windows.Forms.ComboBox();
            this.lblOutCalTempUnit = new System.Windows.Forms.Label();
            this.lblOutCalTemperature = new System.Windows.Forms.Label();
            this.txtOutCalTemp = new System.Windows.Forms.TextBox();
            this.lblNote = new JalriZo.Label();
            this.txtNote = new System.Windows.Forms.TextBox();
            this.lblHumidityUnit = new System.Windows.Forms.Label();
            this.lblInCalTempUnit = new System.Windows.Forms.Label();
            this.lblInstruTempUnit = new System.Windows.Forms.Label();
            this.lblInCalTemperature = new System.Windows.Forms.Label();
            this.txtInCalTemp = new System.Windows.Forms.TextBox();
            this.lblEnvhumidity = new JalriZo.Label();
            this.txtEnvhumidity = new System.Windows.Forms.TextBox();
            this.lblEnvPRess = new JalriZo.Label();
            this.txtEnvPress = new System.Windows.Forms.TextBox();
            this.lblEnvTemp = new JalriZo.Label();
            this.txtEnvTemp = new System.Windows.Forms.TextBox();
            this.lblInstruTemp = new JalriZo.Label();
            this.txtInstruTemp = new System.Windows.Forms.TextBox();
            this.InputUncertaintyVariables = new SytaFen.UncertaintyVariables();
            this.OutputUncertaintyVariables = new SytaFen.UncertaintyVariables();
            this.lblFreeText1 = new JalriZo.Label();
            this.txtFreeText1 = new System.Windows.Forms.TextBox();
            this.lblFreeText2 = new JalriZo.Label();
            this.txtFreeText2 = new System.Windows.Forms.TextBox();
            this.lblFreeText3 = new JalriZo.Label();
            this.txtFreeText3 = new System.Windows.Forms.TextBox();
            this.lblFreeText4 = new JalriZo.Label();
            this.txtFreeText4 = new System.Windows.Forms.TextBox();
            this.lblFreeText5 = new JalriZo.Label();
            this.txtFreeText5 = new System.Windows.Forms.TextBox();
            this.chkFreeCheck1 = new System.Windows.Forms.CheckBox();
            this.lblFreeCheck1 = new JalriZo.Label();
            this.lblFreeCheck2 = new JalriZo.Label();
            this.chkFreeCheck2 = new System.Windows.Forms.CheckBox();
            this.lblFreeCheck4 = new JalriZo.Label();
            this.chkFreeCheck4 = new System.Windows.Forms.CheckBox();
            this.lblFreeCheck3 = new JalriZo.Label();
            this.chkFreeCheck3 = new System.Windows.Forms.CheckBox();
            this.lblFreeCheck5 = new JalriZo.Label();
            this.chkFreeCheck5 = new System.Windows.Forms.CheckBox();
            this.lblEnvTemp2Unit = new System.Windows.Forms.Label();
            this.lblEnvTemp2 = new JalriZo.Label();
            this.txtEnvTemp2 = new System.Windows.Forms.TextBox();
            this.SuspendLayout();
            // 
            // cboTemperatureUnit
            // 
            this.cboTemperatureUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboTemperatureUnit.Location = new System.Drawing.Point(268, 8);
            this.cboTemperatureUnit.Name = "cboTemperatureUnit";
            this.cboTemperatureUnit.Size = new System.Drawing.Size(168, 21);
            this.cboTemperatureUnit.TabIndex = 2;
            this.cboTemperatureUnit.SelectedIndexChanged += new System.EventHandler(this.cboTemperatureUnit_SelectedIndexChanged);
            // 
            // lblRJTempUnit
            // 
            this.lblRJTempUnit.Location = new System.Drawing.Point(268, 176);
            this.lblRJTempUnit.Name = "lblRJTempUnit";
            this.lblRJTempUnit.Size = new System.Drawing.Size(164, 16);
            this.lblRJTempUnit.TabIndex = 23;
            this.lblRJTempUnit.Text = "unit";
            // 
            // lblRJTemp
            // 
            this.lblRJTemp.AutoEllipsis = true;
            this.lblRJTemp.BxParallelParentField = null;
            this.lblRJTemp.BxPreviousField = null;
            this.lblRJTemp.Location = new System.Drawing.Point(8, 176);
            this.lblRJTemp.Name = "lblRJTemp";
            this.lblRJTemp.Size = new System.Drawing.Size(170, 20);
            this.lblRJTemp.TabIndex = 21;
            this.lblRJTemp.Text = "RJ Temperature";
            // 
            // txtRJTemp
            // 
            this.txtRJTemp.Location = new System.Drawing.Point(180, 176);
            this.txtRJTemp.Name = "txtRJTemp";
            this.txtRJTemp.Size = new System.Drawing.Size(80, 20);
            this.txtRJTemp.TabIndex = 22;
            this.txtRJTemp.TextChanged += new System.EventHandler(this.txtRJTemp_TextChanged);
            // 
            // cboPresUnit
            // 
            this.cboPresUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboPresUnit.Location = new System.Drawing.Point(268, 152);
            this.cboPresUnit.Name = "cboPresUnit";
            this.cboPresUnit.Size = new System.Drawing.Size(168, 21);
            this.cboPresUnit.TabIndex = 20;
            // 
            // lblOutCalTempUnit
            // 
            this.lblOutCalTempUnit.Location = new System.Drawing.Point(268, 104);
            this.lblOutCalTempUnit.Name = "lblOutCalTempUnit";
            this.lblOutCalTempUnit.Size = new System.Drawing.Size(164, 16);
            this.lblOutCalTempUnit.TabIndex = 14;
            this.lblOutCalTempUnit.Text = "unit";
            // 
            // lblOutCalTemperature
            // 
            this.lblOutCalTemperature.AutoEllipsis = true;
            this.lblOutCalTemperature.Location = new System.Drawing.Point(8, 104);
            this.lblOutCalTemperature.Name = "lblOutCalTemperature";
            this.lblOutCalTemperature.Size = new System.Drawing.Size(170, 20);
            this.lblOutCalTemperature.TabIndex = 12;
            this.lblOutCalTemperature.Text = "Output Calibrator Temperature";
            // 
            // txtOutCalTemp
            // 
            this.txtOutCalTemp.Location = new System.Drawing.Point(180, 104);
            this.txtOutCalTemp.Name = "txtOutCalTemp";
            this.txtOutCalTemp.Size = new System.Drawing.Size(80, 20);
            this.txtOutCalTemp.TabIndex = 13;
            this.txtOutCalTemp.TextChanged += new System.EventHandler(this.txtOutCalTemp_TextChanged);
            // 
            // lblNote
            // 
            this.lblNote.AutoEllipsis = true;
            this.lblNote.BxParallelParentField = null;
            this.lblNote.BxPreviousField = null;
            this.lblNote.Location = new System.Drawing.Point(8, 360);
            this.lblNote.Name = "lblNote";
            this.lblNote.Size = new System.Drawing.Size(170, 20);
            this.lblNote.TabIndex = 26;
            this.lblNote.Text = "Calibration Note";
            // 
            // txtNote
            // 
            this.txtNote.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtNote.BackColor = System.Drawing.SystemColors.Window;
            this.txtNote.Location = new System.Drawing.Point(180, 360);
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtNote.Size = new System.Drawing.Size(626, 76);
            this.txtNote.TabIndex = 27;
            // 
            // lblHumidityUnit
            // 
            this.lblHumidityUnit.Location = new System.Drawing.Point(268, 128);
            this.lblHumidityUnit.Name = "lblHumidityUnit";
            this.lblHumidityUnit.Size = new System.Drawing.Size(164, 16);
            this.lblHumidityUnit.TabIndex = 17;
            this.lblHumidityUnit.Text = "%";
            // 
            // lblInCalTempUnit
            // 
            this.lblInCalTempUnit.Location = new System.Drawing.Point(268, 80);
            this.lblInCalTempUnit.Name = "lblInCalTempUnit";
            this.lblInCalTempUnit.Size = new System.Drawing.Size(164, 16);
            this.lblInCalTempUnit.TabIndex = 11;
            this.lblInCalTempUnit.Text = "unit";
            // 
            // lblInstruTempUnit
            // 
            this.lblInstruTempUnit.Location = new System.Drawing.Point(268, 56);
            this.lblInstruTempUnit.Name = "lblInstruTempUnit";
            this.lblInstruTempUnit.Size = new System.Drawing.Size(164, 16);
            this.lblInstruTempUnit.TabIndex = 8;
            this.lblInstruTempUnit.Text = "unit";
            // 
            // lblInCalTemperature
            // 
            this.lblInCalTemperature.AutoEllipsis = true;
            this.lblInCalTemperature.Location = new System.Drawing.Point(8, 80);
            this.lblInCalTemperature.Name = "lblInCalTemperature";
            this.lblInCalTemperature.Size = new System.Drawing.Size(170, 20);
            this.lblInCalTemperature.TabIndex = 9;
            this.lblInCalTemperature.Text = "Input Calibrator Temperature";
            // 
            // txtInCalTemp
            // 
            this.txtInCalTemp.Location = new System.Drawing.Point(180, 80);
            this.txtInCalTemp.Name = "txtInCalTemp";
            this.txtInCalTemp.Size = new System.Drawing.Size(80, 20);
            this.txtInCalTemp.TabIndex = 10;
            this.txtInCalTemp.TextChanged += new System.EventHandler(this.txtInCalTemp_TextChanged);
            // 
            // lblEnvhumidity
            // 
            this.lblEnvhumidity.AutoEllipsis = true;
            this.lblEnvhumidity.BxParallelParentField = null;
            this.lblEnvhumidity.BxPreviousField = null;
            this.lblEnvhumidity.Location = new System.Drawing.Point(8, 128);
            this.lblEnvhumidity.Name = "lblEnvhumidity";
            this.lblEnvhumidity.Size = new System.Drawing.Size(170, 20);
            this.lblEnvhumidity.TabIndex = 15;
            this.lblEnvhumidity.Text = "Environment Humidity";
            // 
            // txtEnvhumidity
            // 
            this.txtEnvhumidity.Location = new System.Drawing.Point(180, 128);
            this.txtEnvhumidity.Name = "txtEnvhumidity";
            this.txtEnvhumidity.Size = new System.Drawing.Size(80, 20);
            this.txtEnvhumidity.TabIndex = 16;
            this.txtEnvhumidity.TextChanged += new System.EventHandler(this.txtEnvhumidity_TextChanged);
            // 
            // lblEnvPRess
            // 
            this.lblEnvPRess.AutoEllipsis = true;
            this.lblEnvPRess.BxParallelParentField = null;
            this.lblEnvPRess.BxPreviousField = null;
            this.lblEnvPRess.Location = new System.Drawing.Point(8, 152);
            this.lblEnvPRess.Name = "lblEnvPRess";
            this.lblEnvPRess.Size = new System.Drawing.Size(170, 20);
            this.lblEnvPRess.TabIndex = 18;
            this.lblEnvPRess.Text = "Environment Pressure";
            // 
            // txtEnvPress
            // 
            this.txtEnvPress.Location = new System.Drawing.Point(180, 152);
            this.txtEnvPress.Name = "txtEnvPress";
            this.txtEnvPress.Size = new System.Drawing.Size(80, 20);
            this.txtEnvPress.TabIndex = 19;
            this.txtEnvPress.TextChanged += new System.EventHandler(this.txtEnvPress_TextChanged);
            // 
            // lblEnvTemp
            // 
            this.lblEnvTemp.AutoEllipsis = true;
            this.lblEnvTemp.BxParallelParentField = null;
            this.lblEnvTemp.BxPreviousField = null;
            this.lblEnvTemp.Location = new System.Drawing.Point(8, 8);
            this.lblEnvTemp.Name = "lblEnvTemp";
            this.lblEnvTemp.Size = new System.Drawing.Size(170, 20);
            this.lblEnvTemp.TabIndex = 0;
            this.lblEnvTemp.Text = "Environment Temperature";
            // 
            // txtEnvTemp
            // 
            this.txtEnvTemp.Location = new System.Drawing.Point(180, 8);
            this.txtEnvTemp.Name = "txtEnvTemp";
            this.txtEnvTemp.Size = new System.Drawing.Size(80, 20);
            this.txtEnvTemp.TabIndex = 1;
            this.txtEnvTemp.TextChanged += new System.EventHandler(this.txtEnvTemp_TextChanged);
            // 
            // lblInstruTemp
            // 
            this.lblInstruTemp.AutoEllipsis = true;
            this.lblInstruTemp.BxParallelParentField = null;
            this.lblInstruTemp.BxPreviousField = null;
            this.lblInstruTemp.Location = new System.Drawing.Point(8, 56);
            this.lblInstruTemp.Name = "lblInstruTemp";
            this.lblInstruTemp.Size = new System.Drawing.Size(170, 20);
            this.lblInstruTemp.TabIndex = 6;
            this.lblInstruTemp.Text = "Device Temperature";
            // 
            // txtInstruTemp
            // 
            this.txtInstruTemp.Location = new System.Drawing.Point(180, 56);
            this.txtInstruTemp.Name = "txtInstruTemp";
            this.txtInstruTemp.Size = new System.Drawing.Size(80, 20);
            this.txtInstruTemp.TabIndex = 7;
            this.txtInstruTemp.TextChanged += new System.EventHandler(this.txtInstruTemp_TextChanged);
            // 
            // InputUncertaintyVariables
            // 
            this.InputUncertaintyVariables.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.InputUncertaintyVariables.Location = new System.Drawing.Point(0, 200);
            this.InputUncertaintyVariables.Name = "InputUncertaintyVariables";
            this.InputUncertaintyVariables.Size = new System.Drawing.Size(810, 72);
            this.InputUncertaintyVariables.TabIndex = 24;
            this.InputUncertaintyVariables.Title = "Input Uncertainties";
            // 
            // OutputUncertaintyVariables
            // 
            this.OutputUncertaintyVariables.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.OutputUncertaintyVariables.Location = new System.Drawing.Point(0, 276);
            this.OutputUncertaintyVariables.Name = "OutputUncertaintyVariables";
            this.OutputUncertaintyVariables.Size = new System.Drawing.Size(810, 72);
            this.OutputUncertaintyVariables.TabIndex = 25;
            this.OutputUncertaintyVariables.Title = "Output Uncertainties";
            // 
            // lblFreeText1
            // 
            this.lblFreeText1.AutoEllipsis = true;
            this.lblFreeText1.BxParallelParentField = null;
            this.lblFreeText1.BxPreviousField = null;
            this.lblFreeText1.Location = new System.Drawing.Point(8, 444);
            this.lblFreeText1.Name = "lblFreeText1";
            this.lblFreeText1.Size = new System.Drawing.Size(170, 20);
            this.lblFreeText1.TabIndex = 28;
            this.lblFreeText1.Text = "Free Text 1";
            // 
            // txtFreeText1
            // 
            this.txtFreeText1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtFreeText1.Location = new System.Drawing.Point(180, 444);
            this.txtFreeText1.Name = "txtFreeText1";
            this.txtFreeText1.Size = new System.Drawing.Size(393, 20);
            this.txtFreeText1.TabIndex = 29;
            // 
            // lblFreeText2
            // 
            this.lblFreeText2.AutoEllipsis = true;
            this.lblFreeText2.BxParallelParentField = null;
            this.lblFreeText2.BxPreviousField = null;
            this.lblFreeText2.Location = new System.Drawing.Point(8, 468);
            this.lblFreeText2.Name = "lblFreeText2";
            this.lblFreeText2.Size = new System.Drawing.Size(170, 20);
            this.lblFreeText2.TabIndex = 30;
            this.lblFreeText2.Text = "Free Text 2";
            // 
            // txtFreeText2
            // 
            this.txtFreeText2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtFreeText2.Location = new System.Drawing.Point(180, 468);
            this.txtFreeText2.Name = "txtFreeText2";
            this.txtFreeText2.Size = new System.Drawing.Size(393, 20);
            this.txtFreeText2.TabIndex = 31;
            // 
            // lblFreeText3
            // 
            this.lblFreeText3.AutoEllipsis = true;
            this.lblFreeText3.BxParallelParentField = null;
            this.lblFreeText3.BxPreviousField = null;
            this.lblFreeText3.Location = new System.Drawing.Point(8, 492);
            this.lblFreeText3.Name = "lblFreeText3";
            this.lblFreeText3.Size = new System.Drawing.Size(170, 20);
            this.lblFreeText3.TabIndex = 32;
            this.lblFreeText3.Text = "Free Text 3";
            // 
            // txtFreeText3
            // 
            this.txtFreeText3.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtFreeText3.Location = new System.Drawing.Point(180, 492);
            this.txtFreeText3.Name = "txtFreeText3";
            this.txtFreeText3.Size = new System.Drawing.Size(393, 20);
            this.txtFreeText3.TabIndex = 33;
            // 
            // lblFreeText4
            // 
            this.lblFreeText4.AutoEllipsis = true;
            this.lblFreeText4.BxParallelParentField = null;
            this.lblFreeText4.BxPreviousField = null;
            this.lblFreeText4.Location = new System.Drawing.Point(8, 516);
            this.lblFreeText4.Name = "lblFreeText4";
            this.lblFreeText4.Size = new System.Drawing.Size(170, 20);
            this.lblFreeText4.TabIndex = 34;
            this.lblFreeText4.Text = "Free Text 4";
            // 
            // txtFreeText4
            // 
            this.txtFreeText4.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtFreeText4.Location = new System.Drawing.Point(180, 516);
            this.txtFreeText4.Name = "txtFreeText4";
            this.txtFreeText4.Size = new System.Drawing.Size(393, 20);
            this.txtFreeText4.TabIndex = 35;
            // 
            // lblFreeText5
            // 
            this.lblFreeText5.AutoEllipsis = true;
            this.lblFreeText5.BxParallelParentField = null;
            this.lblFreeText5.BxPreviousField = null;
            this.lblFreeText5.Location = new System.Drawing.Point(8, 540);
            this.lblFreeText5.Name = "lblFreeText5";
            this.lblFreeText5.Size = new System.Drawing.Size(170, 20);
            this.lblFreeText5.TabIndex = 36;
            this.lblFreeText5.Text = "Free Text 5";
            // 
            // txtFreeText5
            // 
            this.txtFreeText5.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtFreeText5.Location = new System.Drawing.Point(180, 540);
            this.txtFreeText5.Name = "txtFreeText5";
            this.txtFreeText5.Size = new System.Drawing.Size(393, 20);
            this.txtFreeText5.TabIndex = 37;
            // 
            // chkFreeCheck1
            // 
            this.chkFreeCheck1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.chkFreeCheck1.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.chkFreeCheck1.Location = new System.Drawing.Point(786, 444);
            this.chkFreeCheck1.Name = "chkFreeCheck1";
            this.chkFreeCheck1.Size = new System.Drawing.Size(16, 20);
            this.chkFreeCheck1.TabIndex = 39;
            // 
            // lblFreeCheck1
            // 
            this.lblFreeCheck1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblFreeCheck1.AutoEllipsis = true;
            this.lblFreeCheck1.BxParallelParentField = null;
            this.lblFreeCheck1.BxPreviousField = null;
            this.lblFreeCheck1.Location = new System.Drawing.Point(610, 444);
            this.lblFreeCheck1.Name = "lblFreeCheck1";
            this.lblFreeCheck1.Size = new System.Drawing.Size(170, 20);
            this.lblFreeCheck1.TabIndex = 38;
            this.lblFreeCheck1.Text = "Free Check 1";
            // 
            // lblFreeCheck2
            // 
            this.lblFreeCheck2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblFreeCheck2.AutoEllipsis = true;
            this.lblFreeCheck2.BxParallelParentField = null;
            this.lblFreeCheck2.BxPreviousField = null;
            this.lblFreeCheck2.Location = new System.Drawing.Point(610, 468);
            this.lblFreeCheck2.Name = "lblFreeCheck2";
            this.lblFreeCheck2.Size = new System.Drawing.Size(170, 20);
            this.lblFreeCheck2.TabIndex = 40;
            this.lblFreeCheck2.Text = "Free Check 2";
            // 
            // chkFreeCheck2
            // 
            this.chkFreeCheck2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.chkFreeCheck2.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.chkFreeCheck2.Location = new System.Drawing.Point(786, 468);
            this.chkFreeCheck2.Name = "chkFreeCheck2";
            this.chkFreeCheck2.Size = new System.Drawing.Size(16, 20);
            this.chkFreeCheck2.TabIndex = 41;
            // 
            // lblFreeCheck4
            // 
            this.lblFreeCheck4.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblFreeCheck4.AutoEllipsis = true;
            this.lblFreeCheck4.BxParallelParentField = null;
            this.lblFreeCheck4.BxPreviousField = null;
            this.lblFreeCheck4.Location = new System.Drawing.Point(610, 516);
            this.lblFreeCheck4.Name = "lblFreeCheck4";
            this.lblFreeCheck4.Size = new System.Drawing.Size(170, 20);
            this.lblFreeCheck4.TabIndex = 44;
            this.lblFreeCheck4.Text = "Free Check 4";
            // 
            // chkFreeCheck4
            // 
            this.chkFreeCheck4.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.chkFreeCheck4.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.chkFreeCheck4.Location = new System.Drawing.Point(786, 516);
            this.chkFreeCheck4.Name = "chkFreeCheck4";
            this.chkFreeCheck4.Size = new System.Drawing.Size(16, 20);
            this.chkFreeCheck4.TabIndex = 45;
            // 
            // lblFreeCheck3
            // 
            this.lblFreeCheck3.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblFreeCheck3.AutoEllipsis = true;
            this.lblFreeCheck3.BxParallelParentField = null;
            this.lblFreeCheck3.BxPreviousField = null;
            this.lblFreeCheck3.Location = new System.Drawing.Point(610, 492);
            this.lblFreeCheck3.Name = "lblFreeCheck3";
            this.lblFreeCheck3.Size = new System.Drawing.Size(170, 20);
            this.lblFreeCheck3.TabIndex = 42;
            this.lblFreeCheck3.Text = "Free Check 3";
            // 
            // chkFreeCheck3
            // 
            this.chkFreeCheck3.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.chkFreeCheck3.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.chkFreeCheck3.Location = new System.Drawing.Point(786, 492);
            this.chkFreeCheck3.Name = "chkFreeCheck3";
            this.chkFreeCheck3.Size = new System.Drawing.Size(16, 20);
            this.chkFreeCheck3.TabIndex = 43;
            // 
            // lblFreeCheck5
            // 
            this.lblFreeCheck5.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblFreeCheck5.AutoEllipsis = true;
            this.lblFreeCheck5.BxParallelParentField = null;
            this.lblFreeCheck5.BxPreviousField = null;
            this.lblFreeCheck5.Location = new System.Drawing.Point(610, 540);
            this.lblFreeCheck5.Name = "lblFreeCheck5";
            this.lblFreeCheck5.Size = new System.Drawing.Size(170, 20);
            this.lblFreeCheck5.TabIndex = 46;
            this.lblFreeCheck5.Text = "Free Check 5";
            // 
            // chkFreeCheck5
            // 
            this.chkFreeCheck5.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.chkFreeCheck5.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.chkFreeCheck5.Location = new System.Drawing.Point(786, 540);
            this.chkFreeCheck5.Name = "chkFreeCheck5";
            this.chkFreeCheck5.Size = new System.Drawing.Size(16, 20);
            this.chkFreeCheck5.TabIndex = 47;
            // 
            // lblEnvTemp2Unit
            // 
            this.lblEnvTemp2Unit.Location = new System.Drawing.Point(268, 32);
            this.lblEnvTemp2Unit.Name = "lblEnvTemp2Unit";
            this.lblEnvTemp2Unit.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.lblEnvTemp2Unit.Size = new System.Drawing.Size(164, 16);
            this.lblEnvTemp2Unit.TabIndex = 5;
            this.lblEnvTemp2Unit.Text = "unit";
            // 
            // lblEnvTemp2
            // 
            this.lblEnvTemp2.AutoEllipsis = true;
            this.lblEnvTemp2.BxParallelParentField = null;
            this.lblEnvTemp2.BxPreviousField = null;
            this.lblEnvTemp2.Location = new System.Drawing.Point(8, 32);
            this.lblEnvTemp2.Name = "lblEnvTemp2";
            this.lblEnvTemp2.Size = new System.Drawing.Size(170, 20);
            this.lblEnvTemp2.TabIndex = 3;
            this.lblEnvTemp2.Text = "Environment Temperature 2";
            // 
            // txtEnvTemp2
            // 
            this.txtEnvTemp2.Location = new System.Drawing.Point(180, 32);
            this.txtEnvTemp2.Name = "txtEnvTemp2";
            this.txtEnvTemp2.Size = new System.Drawing.Size(80, 20);
            this.txtEnvTemp2.TabIndex = 4;
            this.txtEnvTemp2.TextChanged += new System.EventHandler(this.txtEnvTemp2_TextChanged);
            // 
            // EnvConditionsView
            // 
            this.AutoScroll = true;
            this.BackColor = System.Drawing.SystemColors.Window;
            this.Controls.Add(this.lblEnvTemp2Unit);
            this.Controls.Add(this.lblEnvTemp2);
            this.Controls.Add(this.txtEnvTemp2);
            this.Controls.Add(this.lblFreeCheck5);
            this.Controls.Add(this.chkFreeCheck5);
            this.Controls.Add(this.lblFreeCheck4);
            this.Controls.Add(this.chkFreeCheck4);
            this.Controls.Add(this.lblFreeCheck3);
            this.Controls.Add(this.chkFreeCheck3);
            this.Controls.Add(this.lblFreeCheck2);
            this.Controls.Add(this.chkFreeCheck2);
            this.Controls.Add(this.lblFreeCheck1);
            this.Controls.Add(this.chkFreeCheck1);
            this.Controls.Add(this.lblFreeText5);
            this.Controls.Add(this.txtFreeText5);
            this.Controls.Add(this.lblFreeText4);
            this.Controls.Add(this.txtFreeText4);
            this.Controls.Add(this.lblFreeText3);
            this.Controls.Add(this.txtFreeText3);
            this.Controls.Add(this.lblFreeText2);
            this.Controls.Add(this.txtFreeText2);
            this.Controls.Add(this.lblFreeText1);
            this.Controls.Add(this.txtFreeText1);
            this.Controls.Add(this.OutputUncertaintyVariables);
            this.Controls.Add(this.InputUncertaintyVariables);
            this.Controls.Add(this.cboTemperatureUnit);
            this.Controls.Add(this.lblRJTempUnit);
            this.Controls.Add(this.lblRJTemp);
            this.Controls.Add(this.txtRJTemp);
            this.Controls.Add(this.cboPresUnit);
            this.Controls.Add(this.lblOutCalTempUnit);
            this.Controls.Add(this.lblOutCalTemperature);
            this.Controls.Add(this.txtOutCalTemp);
            this.Controls.Add(this.lblNote);
            this.Controls.Add(this.txtNote);
            this.Controls.Add(this.lblHumidityUnit);
            this.Controls.Add(this.lblInCalTempUnit);
            this.Controls.Add(this.lblInstruTempUnit);
            this.Controls.Add(this.lblInCalTemperature);
            this.Controls.Add(this.txtInCalTemp);
            this.Controls.Add(this.lblEnvhumidity);
            this.Controls.Add(this.txtEnvhumidity);
            this.Controls.Add(this.lblEnvPRess);
            this.Controls.Add(this.txtEnvPress);
            this.Controls.Add(this.lblEnvTemp);
            this.Controls.Add(this.txtEnvTemp);
            this.Controls.Add(this.lblInstruTemp);
            this.Controls.Add(this.txtInstruTemp);
            this.Name = "EnvConditionsView";
            this.Size = new System.Drawing.Size(818, 569);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
