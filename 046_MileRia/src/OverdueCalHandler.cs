using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Xml.Serialization;
using System.Reflection;

using ValtaRa;

using TalbedexLang;	// C#: Available only in C# source code, due to that the assembly is compiled in C#
using JalriZo;	// C#: Available only in C# source code, due to that the assembly is compiled in C#
using AlmeTor;
using Form = System.Windows.Forms.Form;
using Module = ValtaRa.Module;

namespace MileRia
{
	/// <summary>
	/// Collects the reference calibrators and external modules used by a result's repeats whose
	/// calibration was overdue at repeat time, and tells the user on save.
	/// </summary>
	internal class OverdueCalHandler
	{
		// This class is responsible for keeping track of what calibrators are overdue during a ManEnt calibration

		Form _mainForm;
		/// <summary>
		/// Calibrators already evaluated in the current repeat, so each one is looked up and tested
		/// at most once per repeat time.
		/// </summary>
		List<Calibrator> _checkedCalibrators;
		/// <summary>
		/// External modules already evaluated in the current repeat, matched by model and serial
		/// number rather than by reference.
		/// </summary>
		List<Module> _checkedExtModules;
	
		public OverdueCalHandler(Form mainForm)
		{
			_mainForm = mainForm;
		}

		/// <summary>
		/// Returns true when saving must stop: either rejection is on and something is overdue, or
		/// the warning was answered No or Cancel. Rejection is checked first, so with both flags
		/// set the user is never asked.
		/// </summary>
		public bool VerifyModuleCalibrationsOverdued(EventResult eventResult, CalibratorList calibratorList, bool warnIfCalibratorOverDue,
			bool rejectIfCalibratorOverdue)
		{
			// Reset on every call; otherwise items checked during an earlier save would be skipped
			// and never reported again.
			_checkedCalibrators = new List<Calibrator>();
			_checkedExtModules = new List<Module>();
			
			// Check for calibrators that are overdue
			List<Calibrator> overdueCalibrators = new List<Calibrator>();
			List<Module> overdueExtModules = new List<Module>();
			// Each repeat is judged against its own CalnTime, so a calibrator can be overdue for a
			// later repeat and not for an earlier one.
			foreach (CalnRepeatResult crResult in eventResult.Repeats)
			{
				_checkedCalibrators.Clear();
				_checkedExtModules.Clear();
				if (crResult.IsSwitch())
				{
					foreach (ResultPointSwitch pxbPoint in crResult.ResultPoints)
					{
						if (pxbPoint.SetPoint.CalibratorID != null)
						{
							foreach (CalibratorID cID in pxbPoint.SetPoint.CalibratorID)
							{
								// A calibrator already tested for this repeat is not tested again
								// at its later points, because it is already in the checked list.
								AddCalibratorIfOverdue(cID, crResult.CalnTime, calibratorList, overdueCalibrators);

								// Every module ID of the point is paired with every calibrator ID
								// of the point, so a module is searched for in each calibrator in
								// turn.
								if (pxbPoint.SetPoint.ModuleID != null)
								{
									foreach (ModuleID mID in pxbPoint.SetPoint.ModuleID)
									{
										AddExternalModuleIfOverdue(cID, mID, crResult.CalnTime, calibratorList, overdueExtModules);
									}
								}
							}
						}
						// A switch point carries separate set and reset variables, and both may
						// name their own calibrators.
						if (pxbPoint.ResetPoint.CalibratorID != null)
						{
							foreach (CalibratorID cID in pxbPoint.ResetPoint.CalibratorID)
							{
								AddCalibratorIfOverdue(cID, crResult.CalnTime, calibratorList, overdueCalibrators);

								if (pxbPoint.ResetPoint.ModuleID != null)
								{
									foreach (ModuleID mID in pxbPoint.ResetPoint.ModuleID)
									{
										AddExternalModuleIfOverdue(cID, mID, crResult.CalnTime, calibratorList, overdueExtModules);
									}
								}
							}
						}
					}
				}
				else if (crResult.IsScale())
				{
					foreach (ResultPointScale pxbPoint in crResult.ResultPoints)
					{
						if (pxbPoint.InputVar.CalibratorID != null)
						{
							foreach (CalibratorID cID in pxbPoint.InputVar.CalibratorID)
							{
								AddCalibratorIfOverdue(cID, crResult.CalnTime, calibratorList, overdueCalibrators);

								if (pxbPoint.InputVar.ModuleID != null)
								{
									foreach (ModuleID mID in pxbPoint.InputVar.ModuleID)
									{
										AddExternalModuleIfOverdue(cID, mID, crResult.CalnTime, calibratorList, overdueExtModules);
									}
								}
							}
						}
					}
				}
				else 
				{
					// Anything that is neither switch nor scale is treated as a transmitter, whose
					// input and output may each use calibrators.
					foreach (ResultPointXmtr pxbPoint in crResult.ResultPoints)
					{
						if (pxbPoint.InputVar.CalibratorID != null)
						{
							foreach (CalibratorID cID in pxbPoint.InputVar.CalibratorID)
							{
								AddCalibratorIfOverdue(cID, crResult.CalnTime, calibratorList, overdueCalibrators);

								if (pxbPoint.InputVar.ModuleID != null)
								{
									foreach (ModuleID mID in pxbPoint.InputVar.ModuleID)
									{
										AddExternalModuleIfOverdue(cID, mID, crResult.CalnTime, calibratorList, overdueExtModules);
									}
								}
							}
						}

						if (pxbPoint.OutputVar.CalibratorID != null)
						{
							foreach (CalibratorID cID in pxbPoint.OutputVar.CalibratorID)
							{
								AddCalibratorIfOverdue(cID,crResult.CalnTime, calibratorList, overdueCalibrators);

								if (pxbPoint.OutputVar.ModuleID != null)
								{
									foreach (ModuleID mID in pxbPoint.OutputVar.ModuleID)
									{
										AddExternalModuleIfOverdue(cID, mID, crResult.CalnTime, calibratorList, overdueExtModules);
									}
								}
							}
						}
					}
				}
			}

			if (rejectIfCalibratorOverdue)
			{
				if (overdueCalibrators.Count > 0 || overdueExtModules.Count > 0)
				{
					string modelAndSerials = CreateCalibratorsModulesList(overdueCalibrators,overdueExtModules);
					string caption = LangMan.GetuniversalText("overdue", "Overdue");
					string text1 = LangMan.GetuniversalText("overdue_calibrators_reject1", "The following calibrators or modules are overdue:");
					string text2 = LangMan.GetuniversalText("overdue_calibrators_reject2", "You cannot save the calibration result because of overdue calibrators or modules.");
					string totalText = text1 + Environment.NewLine + modelAndSerials + Environment.NewLine + Environment.NewLine + text2;
					MessageBox.Show(_mainForm, totalText, caption, MessageBoxButtons.OK, MessageBoxIcon.Information);
					return true;
				}
			}

			 if (warnIfCalibratorOverDue)
			{
				 if (overdueCalibrators.Count > 0 || overdueExtModules.Count > 0)
				 {
					 string modelAndSerials = CreateCalibratorsModulesList(overdueCalibrators,overdueExtModules);
					 string caption = LangMan.GetuniversalText("overdue", "Overdue");
					 string text1 = LangMan.GetuniversalText("overdue_calibrators_warn1", "The following calibrators or modules are overdue:");
					 string text2 = LangMan.GetuniversalText("overdue_calibrators_warn2", "Do you want to save the result with overdue calibrators or modules?");
					 string totalText = text1 + Environment.NewLine + modelAndSerials + Environment.NewLine + Environment.NewLine + text2;
					
					 // Only Yes allows the save; No, Cancel or closing the box all block it.
					 DialogResult chosenDialog = MessageBox.Show(_mainForm,totalText, caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information);

					 if (chosenDialog == DialogResult.Yes)
					 {
						 return false;
					 }
					 else
					 {
						 return true;
					 }
				 }
			 }

			return false;
		}


		/// <summary>
		/// Builds a comma separated list of "Model SerialNbr" entries, calibrators first, then
		/// modules. Two calibrators give "A 1, B 2". Empty lists give an empty string.
		/// </summary>
		private string CreateCalibratorsModulesList(List<Calibrator> overdueCalibrators, List<Module> overdueExtModules)
		{
			string listText = "";
			string separator = "";

			foreach (Calibrator olCalibr in overdueCalibrators)
			{
				// The separator is empty before the first entry and becomes ", " after it, which
				// keeps a trailing comma off the end.
				listText = listText + separator;
				listText = listText + olCalibr.Model + " " + olCalibr.SerialNbr;
				separator = ", ";
			}
			foreach (Module olModule in overdueExtModules)
			{
				listText = listText + separator;
				listText = listText + olModule.Model + " " + olModule.SerialNbr;
				separator = ", ";
			}
			return listText;
		}

		/// <summary>
		/// Looks up the calibrator for calID and adds it to overdueCalibrators when it is overdue
		/// at date. Each calibrator is tested only once per repeat.
		/// </summary>
		private void AddCalibratorIfOverdue(CalibratorID calID, DateTime date, CalibratorList calibratorList, List<Calibrator> overdueCalibrators)
		{
			Calibrator calibrator = calibratorList.GetCalibratorByCalibratorID(calID);

			if (!DoesCalibratorExistsInList(_checkedCalibrators, calibrator))
			{
				if (!DoesCalibratorExistsInList(overdueCalibrators, calibrator))
				{
					if (calibrator.IsCalibratorOrModuleCalibrationOverdue(date))
					{
						overdueCalibrators.Add(calibrator);
					}
				}
				// Recorded as checked whether or not it was overdue, so later points of the same
				// repeat skip it.
				_checkedCalibrators.Add(calibrator);
			}
		}

		/// <summary>
		/// Adds a module of the calibrator to overdueExtModules when its ID matches modID, it is
		/// external and its calibration is overdue at date. Modules that are not external are never
		/// reported here.
		/// </summary>
		private void AddExternalModuleIfOverdue(CalibratorID calID, ModuleID modID, DateTime date, CalibratorList calibratorList, List<Module> overdueExtModules)
		{
			Calibrator calibrator = calibratorList.GetCalibratorByCalibratorID(calID);

			foreach (Module module in calibrator.IOModules)
			{
				if (modID.Equals(module.GetModuleID()))
				{
					if (module.External)
					{
						if (!DoesModuleExistsInList(_checkedExtModules, module))
						{
							if (!DoesModuleExistsInList(overdueExtModules, module))
							{
								if (module.IsModuleCalibrationOverdue(date))
								{
									overdueExtModules.Add(module);
								}
							}
							_checkedExtModules.Add(module);
						}
					}
				}
			}
		}
		/// <summary>
		/// Compares by reference, so the lookup must return the same instance for the same ID for
		/// duplicates to be caught.
		/// </summary>
		private bool DoesCalibratorExistsInList(List<Calibrator> overdueCalibrators, Calibrator calibrator)
		{
			foreach (Calibrator calibr in overdueCalibrators)
			{
				if (calibr == calibrator)
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Two modules count as the same when serial numbers match and either both models have
		/// equal Model values or at least one model is null.
		/// </summary>
		private bool DoesModuleExistsInList(List<Module> overdueModules, Module module)
		{
			foreach (Module mod in overdueModules)
			{
				if ((mod.Model == null || module.Model == null) && mod.SerialNbr == module.SerialNbr)
				{
					// This is for the secondary load module when there is no load calibrator
					return true;
				}

				if (mod.Model != null && module.Model != null && mod.Model.Model == module.Model.Model && mod.SerialNbr == module.SerialNbr)
				{
					return true;
				}
			}
			return false;
		}
	}
}
