/*
 * Base WinForms user control for result entry views. It hosts a hidden RepeatBar docked at the
 * top, which is built from the shared Handler and then registered back on that handler as its
 * RepeatBar. Most virtual members throw NotImplementedException outside design mode when called on
 * this class. The calibrator list is loaded once and cached: the recommended list for the current
 * procedure's DbCode is tried first, with the full list as fallback, and LoadModuleList later
 * replaces it.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;


namespace MileRia
{
	public class ResultEntryViewBase : System.Windows.Forms.UserControl
	{
		private System.ComponentModel.Container components = null;
		protected RepeatBar   repeatBar1;

		protected ValleRo.IInstrumentServices  _instrumentServices;
		protected ValleRo.ICalibratorServices _calibratorServices;
		protected Handler       _handler;

		/// <summary>
		/// Cached list: once it is non-null, every LoadCalibratorsList overload leaves it alone,
		/// and only LoadModuleList replaces it.
		/// </summary>
		private ValtaRa.CalibratorList   _calibratorList;


		/// <summary>
		/// The handler must be stored before InitializeComponent runs, because that method passes
		/// it to the RepeatBar constructor and assigns the bar to it.
		/// </summary>
		public ResultEntryViewBase(Handler hhandler)
		{
			_handler = hhandler;
			InitializeComponent();
		}

		
		public virtual ValtaRa.EventResult GetEventResult()
		{
			throw new System.NotImplementedException();
		}


        /// <summary>
        /// The DesignMode checks let the forms designer read and set this property without an
        /// exception; in design mode the getter returns null.
        /// </summary>
        public virtual ValleRo.RenleRo.User[] UserArray
        {
            get        { 
				if(!this.DesignMode)
					throw new System.NotImplementedException();

				return null; 
			}
            set        { 
				if(!this.DesignMode)
					throw new System.NotImplementedException();
			}
        }

        public virtual ValleRo.RenleRo.User SelectedUser
        {
            get        { 
				if(!this.DesignMode)
					throw new System.NotImplementedException();

				return null; 
			}
            set        { 
				if(!this.DesignMode)
					throw new System.NotImplementedException();
			}
        }

        /// <summary>
        /// Delegates to the hosted repeat bar. In design mode the getter returns null and the
        /// setter does nothing.
        /// </summary>
        public ValtaRa.CalnProcedure CalProcedure
        {
            get        { 
				if(!this.DesignMode)
					return repeatBar1.CalProcedure; 
				else
					return null; 
			}
            set        { 
				if(!this.DesignMode)
					repeatBar1.CalProcedure = value;
			}
        }


		public virtual void SetColumnCaptions(ValtaRa.InstrumentFunction instruFunc)
		{
			throw new System.NotImplementedException();
		}

		public virtual void SetControlLocation(ControlLocation ctlLocation)
		{
			throw new System.NotImplementedException();
		}


		public virtual ControlLocation GetControlLocation(ControlLocation ctlLocation)
		{
			throw new System.NotImplementedException();
		}


		public ValtaRa.CalibratorList CalibratorList
		{
			get	{ 
				if(this.DesignMode)
					return null; 
				else
					return _calibratorList; 
			}
		}


		/// <summary>
		/// The DbCode comes from the handler's RepeatBar, which InitializeComponent sets to this
		/// view's bar, so that bar needs a CalProcedure first. If the recommended query returns
		/// null, the full list sorted the same way is loaded instead.
		/// </summary>
		internal virtual void LoadCalibratorsList(ValtaRa.Constants.CalibratorSortOrder calibratorSortOrder)
		{
			if(_calibratorList == null)
				_calibratorList	= _calibratorServices.GetRecommendedCalibratorsList(_handler.RepeatBar.CalProcedure.DbCode, calibratorSortOrder);

			if(_calibratorList == null)
				_calibratorList	= _calibratorServices.GetCalibratorsList(calibratorSortOrder);
		}


		/// <summary>
		/// Same recommended-then-full order as the overload above, with the calibrator-only filter
		/// passed through to both queries.
		/// </summary>
		internal virtual void LoadCalibratorsList(bool getOnlyCalibrators, ValtaRa.Constants.CalibratorSortOrder calibratorSortOrder)
		{
			if(_calibratorList == null)
				_calibratorList	= _calibratorServices.GetRecommendedCalibratorsList(getOnlyCalibrators, _handler.RepeatBar.CalProcedure.DbCode, calibratorSortOrder);

			if(_calibratorList == null)
				_calibratorList	= _calibratorServices.GetCalibratorsList(getOnlyCalibrators, calibratorSortOrder);
		}


		/// <summary>
		/// Same recommended-then-full order, passing both the calibrator-only and weight-set
		/// filters through.
		/// </summary>
		internal virtual void LoadCalibratorsList(bool getOnlyCalibrators, bool getWeightSets, ValtaRa.Constants.CalibratorSortOrder calibratorSortOrder)
		{
			if(_calibratorList == null)
				_calibratorList	= _calibratorServices.GetRecommendedCalibratorsList(getOnlyCalibrators, getWeightSets, _handler.RepeatBar.CalProcedure.DbCode, calibratorSortOrder);

			if(_calibratorList == null)
				_calibratorList	= _calibratorServices.GetCalibratorsList(getOnlyCalibrators, getWeightSets, calibratorSortOrder);
		}


		/// <summary>
		/// The current cached list is handed to the service, and its result replaces the cache, so
		/// a calibrator list is normally loaded first.
		/// </summary>
		internal virtual void LoadModuleList(ValtaRa.Calibrator calib)
		{
			_calibratorList = _calibratorServices.GetModuleList(calib, _calibratorList);
		}


		internal virtual void CopyConditions(ValtaRa.CalnRepeatResult calResult, TreeView treeResults)
		{
			// Repeat data from the first calibration is copied only for an As Left result whose
			// tree selection is the node at index 1 and none of whose points is valid yet.
			if(calResult.CalnPhase.Equals(ValtaRa.Constants.CalnPhases.AsLeft) && treeResults.SelectedNode.Index == 1
																				&& calResult.ResultPoints.IsAnyOfPointsValid() == false)
			{
				repeatBar1.EventResult.CopyRepeatDataProbablySameInNewResult(repeatBar1.EventResult.Repeats.FirstCaln, calResult); 
				calResult.CalnPhase	= ValtaRa.Constants.CalnPhases.AsLeft;
			}
		}


		/// <summary>
		/// Empty hook; derived views may override it.
		/// </summary>
		internal virtual void UpdateGridAndGraphWithValues(ValtaRa.CalnRepeatResult calResult, bool showGraphLine)
		{ }


		internal virtual void UpdateGeneralDataWithUI(ValtaRa.CalnRepeatResult calResult)
		{ }

	

		/// <summary>
		/// Builds a numeric format with one zero per decimal place: resolution 3 gives "0.000",
		/// while 0 or a negative value gives "0".
		/// </summary>
		public virtual string SetFormatString(int resolution)
		{
			string	formatString = "0";

			if(resolution > 0)
				formatString	+= ".";

			for(int i = 0; i < resolution; i++)
				formatString	+= "0"; 

			return formatString;
		}

		/// <summary>
		/// Compares entries position by position on manufacturer, model and serial number, so a
		/// reordered selection counts as changed. A null list on one side and an empty one on the
		/// other count as unchanged, while a count mismatch counts as changed.
		/// </summary>
		internal virtual bool IsChangedCalibratorSelection(Object selection, System.Collections.Generic.List<ValtaRa.CalibratorID> calList)
		{
			int	  index;

			if(selection != null && calList != null && ((ArrayList)selection).Count == calList.Count)
			{
				index = 0;
				foreach(ValtaRa.Calibrator calib in (ArrayList)selection)
				{
					if(((ValtaRa.CalrModel)calib).Manufacturer.Equals(calList[index].Manufacturer) == false || ((ValtaRa.CalrModel)calib).Model.Equals(calList[index].ModelID) == false || calib.SerialNbr.Equals(calList[index].SerialNumber) == false)
						return true;

					index++;
				}

				return false;
			}
			else
			if(selection == null && calList == null || selection == null && calList.Count == 0 || calList == null && ((ArrayList)selection).Count == 0)
				return false;

			return true;
		}

		/// <summary>
		/// Module version of the check above, reading manufacturer and model through module.Model.
		/// </summary>
		internal virtual bool IsChangedModuleSelection(Object selection, System.Collections.Generic.List<ValtaRa.ModuleID> modList)
		{
			int	  index;

			if(selection != null && modList != null && ((ArrayList)selection).Count == modList.Count)
			{
				index = 0;
				foreach(ValtaRa.Module module in (ArrayList)selection)
				{
					if(module.Model.Manufacturer.Equals(modList[index].Manufacturer) == false || module.Model.Model.Equals(modList[index].ModelID) == false || module.SerialNbr.Equals(modList[index].SerialNumber) == false)
						return true;

					index++;
				}

				return false;
			}
			else
			if(selection == null && modList == null || selection == null && modList.Count == 0 || modList == null && ((ArrayList)selection).Count == 0)
				return false;

			return true;
		}


		/// <summary>
		/// Only when disposing is true does the method also clear the handler's manual entry form.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if(disposing)
			{
				if(components != null)
					components.Dispose();
				_handler.Clear(_handler.frmManEntry);
			}
			base.Dispose( disposing );
		}


		/// <summary>
		/// The bar starts invisible, docked at the top with a height of 26, inside a 608 by 56
		/// control.
		/// </summary>
		private void InitializeComponent()
		{
			this.repeatBar1 = new RepeatBar(_handler);
			this.SuspendLayout();
			// 
			// repeatBar1
			// 
			this.repeatBar1.Dock = System.Windows.Forms.DockStyle.Top;
			this.repeatBar1.Location = new System.Drawing.Point(0, 0);
			this.repeatBar1.Name = "repeatBar1";
			this.repeatBar1.Size = new System.Drawing.Size(608, 26);
			this.repeatBar1.TabIndex = 0;
			this.repeatBar1.Visible = false;
			// 
			// ResultEntryViewBase
			// 
			this.BackColor = System.Drawing.SystemColors.Window;
			this.Controls.Add(this.repeatBar1);
			this.Name = "ResultEntryViewBase";
			this.Size = new System.Drawing.Size(608, 56);
			this.ResumeLayout(false);

			_handler.RepeatBar = repeatBar1;
		}
	}
}
