/*
 * Runs a Windows Forms window where calibration results for one instrument function are typed in
 * by hand, checked and saved. The constructor reloads the function and checks whether it may be
 * calibrated. It then loads the procedure through SetFunctionToEnterResultsFor, which picks a
 * switch, scale or transmitter result view. Next it checks the function out and builds the
 * starting repeats in InitiateRepeats, optionally filled from the last stored results. The handler
 * field is the shared state: its RepeatBar holds the procedure, the event result and its Repeats
 * list, and treeResults holds one node per repeat at the same index. SaveRepeats validates a deep
 * copy of the view's result, may copy As Found repeats to As Left, saves a second copy and shows
 * pass/fail dialogs. Closing offers to save, checks the function back in and releases the
 * idle-time lock taken at the end of the constructor.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Xml.Serialization;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

using ValtaRa;
using Constants = ValtaRa.Constants;
using ValleRo;
using TalbedexLang;
using SytaFen;
using ValleRo.RenleRo;
using User = ValleRo.RenleRo.User;
using VeltaRia;
using RepeatTypes = ValtaRa.Constants.RepeatTypes;
using CalnPhases = ValtaRa.Constants.CalnPhases;

namespace MileRia
{
	public class frmManEntry : Form
	{
    
    /// <summary>
    /// Saved window layout. Frm_ManEntry_Shown reads it from ControlLocation using the result
    /// view's name as key, and Dispose writes it back. Each kind of result view therefore keeps its
    /// own size, splitter width and window state.
    /// </summary>
    private ControlLocation ctlLocation;

    #region Fields

    /// <summary>
    /// IDLE is the starting value and is set again by the Cancel button. ENTERING_RESULT is set
    /// once a function is loaded and after each successful save. SetButtonsAccordingToState and the
    /// close prompt read it.
    /// </summary>
    private enum States { IDLE, ENTERING_RESULT };

    private States _state;
    
		#region Forms components
		private System.ComponentModel.IContainer components;
		private IInstrumentServices _instrumentServices = null;
		private ICalibratorServices _calibratorServices = null;
		private IKeepUserLoggedInServices _keepUserLoggedInServices = null;
		/// <summary>
		/// Function opened by the constructor and checked out there. Its FuncCode is what
		/// FormClosing and the constructor's catch blocks pass to CheckInObject.
		/// </summary>
		private FuncBase _currentFunc = null;
		/// <summary>
		/// Created only once, in SetFunctionToEnterResultsFor, as the switch, scale or transmitter
		/// view. It stays null for a check list function, which the constructor then rejects.
		/// SelectedUser, Dispose, Shown and most handlers use it without a null check, so they
		/// assume construction got past that point.
		/// </summary>
		private ResultEntryViewBase resultView = null;
		private InstruFunSummaryUI summaryView1;
		private System.Windows.Forms.ToolBar toolBar1;
		internal System.Windows.Forms.ImageList ilsToolBarIcons;
		private System.Windows.Forms.ToolBarButton toolBarSave;
		private System.Windows.Forms.ToolBarButton toolBarCancel;
		private System.Windows.Forms.ToolBarButton toolBarClose;
		private System.Windows.Forms.ToolBarButton separator1;
		private System.Windows.Forms.ToolBarButton separator2;
		private System.Windows.Forms.MainMenu mainMenu1;
		private System.Windows.Forms.MenuItem mnuFile;
		private System.Windows.Forms.MenuItem mnuFileClose;
		private System.Windows.Forms.MenuItem menuItem1;
		private System.Windows.Forms.MenuItem mnuFileSaveAsXml;
		private System.Windows.Forms.SaveFileDialog saveFileDialog1;
		private System.Windows.Forms.ToolBarButton toolBarNew;
		private System.Windows.Forms.ToolBarButton toolBarDelete;
		private System.Windows.Forms.ToolBarButton toolBarPrint;
		private System.Windows.Forms.ToolBarButton toolBarEdit;
    private System.Windows.Forms.ToolBarButton toolBarAsFound;
    private System.Windows.Forms.ToolBarButton toolBarAsLeft;
		private System.Windows.Forms.Panel panContainer;
		private System.Windows.Forms.TabControl tabctrlInfo;
		private System.Windows.Forms.TabPage tabProcedure;
    private CalProcedureSummaryUI calProcedureSummaryUI1;
    private System.Windows.Forms.MenuItem mnuFileLoadXml;
    private System.Windows.Forms.OpenFileDialog openFileDialog1;
    private System.Windows.Forms.TabPage tabResult;
    private System.Windows.Forms.TabPage tabConditions;
    private EnvConditionsView envConditionsView1;
    private System.Windows.Forms.ToolBar toolBar2;
    private System.Windows.Forms.ImageList ilsObjects;
    private System.Windows.Forms.TreeView treeResults;
    private System.Windows.Forms.ToolBarButton toolBarHelp;
    private System.Windows.Forms.HelpProvider helpProvider1;
    private System.Windows.Forms.ContextMenu cmenuTreeView;
    private System.Windows.Forms.MenuItem menuItem4;
    private System.Windows.Forms.MenuItem menuDeleteRepeat;
    private System.Windows.Forms.MenuItem menuDeleteAll;
    private System.Windows.Forms.Panel panel1;
    private System.Windows.Forms.Splitter splitter1;
    private System.Windows.Forms.MenuItem menuItemNew;
    private System.Windows.Forms.MenuItem menuItemNewAsFound;
    private System.Windows.Forms.MenuItem menuItemNewAsLeft;
    private System.Windows.Forms.MenuItem menuItemSetRepeat;
    private System.Windows.Forms.MenuItem menuItemSetAsFound;
    private System.Windows.Forms.MenuItem menuItemSetAsLeft;
    private System.Windows.Forms.MenuItem menuItem2;
    private System.Windows.Forms.MenuItem mnuItemNew;
    private System.Windows.Forms.MenuItem mnuItemNewAsFound;
    private System.Windows.Forms.MenuItem mnuItemNewAsLeft;
    private System.Windows.Forms.MenuItem menuItem3;
    private System.Windows.Forms.MenuItem mnuItemSetRepeat;
    private System.Windows.Forms.MenuItem mnuItemSetAsFound;
    private System.Windows.Forms.MenuItem mnuItemSetAsLeft;
    private System.Windows.Forms.MenuItem menuItem5;
    private System.Windows.Forms.MenuItem mnuItemDelete;
    private System.Windows.Forms.MenuItem mnuItemDeleteAll;
    private System.Windows.Forms.MenuItem menuItem8;
    private System.Windows.Forms.MenuItem mnuItemSave;
    private System.Windows.Forms.MenuItem menuItem7;
    private System.Windows.Forms.MenuItem menuItemNewAsFoundEccentricity;
    private System.Windows.Forms.MenuItem menuItemNewAsFoundMinimumWeight;
    private System.Windows.Forms.MenuItem menuItemNewAsLeftEccentricity;
    private System.Windows.Forms.MenuItem menuItemNewAsLeftMinimumWeight;
    private System.Windows.Forms.MenuItem menuItemNewAsFoundRepeatability;
    private System.Windows.Forms.MenuItem menuItemNewAsLeftRepeatability;
		#endregion

    /// <summary>
    /// Must be assigned before SetFunctionToEnterResultsFor runs, because that method and the
    /// result view constructors read it. The constructor sets it inside the try block just before
    /// that call for this reason.
    /// </summary>
    private EntrySettings _entrySettings;
    /// <summary>
    /// Hidden images of the eccentricity test layout. GetEccImage picks one of these five boxes by
    /// the number of eccentricity points and hands it to the scale view.
    /// </summary>
    internal System.Windows.Forms.PictureBox PictureBox5;
    internal System.Windows.Forms.PictureBox PictureBox4;
    internal System.Windows.Forms.PictureBox PictureBox3;
    internal System.Windows.Forms.PictureBox PictureBox2;
    internal System.Windows.Forms.PictureBox PictureBox1;
    private System.Windows.Forms.MenuItem mnuItemNewAsFoundEccentricity;
    private System.Windows.Forms.MenuItem mnuItemNewAsFoundRepeatability;
    private System.Windows.Forms.MenuItem mnuItemNewAsFoundMinimumWeight;
    private System.Windows.Forms.MenuItem mnuItemNewAsLeftEccentricity;
    private System.Windows.Forms.MenuItem mnuItemNewAsLeftRepeatability;
    private System.Windows.Forms.MenuItem mnuItemNewAsLeftMinimumWeight;
    private TOptions _options;
    
    /// <summary>
    /// Shared with the result view, which gets it in its constructor. RepeatBar holds the
    /// procedure, event result and repeats, and CurrentCalnResult is the repeat selected in the
    /// tree. Its AfterCalnRepeatResultChangedEvent is wired to UpdateTreeView in MainInitialize.
    /// </summary>
    private Handler handler = new Handler();
    #endregion
    
		#region Init and destroy
		/// <summary>
		/// Every rejection throws. BxNoErrorMessageException is thrown after this code has already
		/// shown its own message box. BxErrorMessageException carries the text and caption for the
		/// caller to show. Only when every check passes is the function checked out and the
		/// idle-time counter locked.
		/// </summary>
		public frmManEntry(EntrySettings entrySettings,
      IInstrumentServices instrumentServices,
			ICalibratorServices calibratorServices,
			IKeepUserLoggedInServices keepUserLoggedInServices,
			FuncBase func,
			bool notActive,
      TOptions options)
		{
			// Controls must exist before MainInitialize sets their localized texts and before the
			// handler is given the conditions view.
			InitializeComponent();
			MainInitialize(instrumentServices, calibratorServices);
			_keepUserLoggedInServices = keepUserLoggedInServices;

			helpProvider1.HelpNamespace = ValleRo.Helpers.GenerateHelpFilePath (Application.StartupPath);
      // treeResults_AfterSelect later updates the conditions tab through
      // handler.EnvConditionsView, so it has to point at this form's view.
      handler.EnvConditionsView = this.envConditionsView1;
			handler.RepeatBar = handler.RepeatBar;
      _options = options;

			// The function is reloaded by its code, so all following checks use stored data rather
			// than the object the caller passed in. A null result ends construction without a
			// message.
			func = instrumentServices.RefreshFunctionObject(func.FuncCode);
			if (func == null)
			{
				throw new BxNoErrorMessageException();
			}
			if (!func.ParentApproved)
			{
				string textToUser = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
				MessageBox.Show(
					LangMan.GetDialogText("NOTAPPROVEDMESSAGE", "Calibration is not allowed, because instrument '%1' is not approved.", func.NamePrefix), textToUser,
					MessageBoxButtons.OK,
					MessageBoxIcon.Asterisk);
				throw new BxNoErrorMessageException();
			}
			// Only a linked device function or an unlinked position function gets its own message.
			// Every other case reaches the generic message below, including an unlinked device or
			// a linked position.
			if (!func.CanBeCalibrated)
			{
				string textToUser = "";
				if (func is DevFunc)
				{
					if (((DevFunc)func).IsLinked)
					{
						textToUser = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
						throw new BxErrorMessageException(
							LangMan.GetDialogText("DEVCANTBECALMESSAGE", "Function '%1' can't be calibrated because the Device is linked to a Position and must therefore be accomplished as a Position calibration. OK to continue with next function?", func.ToString()),
							textToUser);
					}
				}
				else if (func is PosFunc)
				{
					if (!((PosFunc)func).IsLinked)
					{
						textToUser = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
						throw new BxErrorMessageException(
							LangMan.GetDialogText("POSCANTBECALMESSAGE", "Function '%1' can't be calibrated because the Position is not linked to any Device. OK to continue with next function?", func.ToString()),
							textToUser);
					}
				}
				string textToUser2 = LangMan.GetDialogText("function_cannot_calibrate_message", "Function '%1' can't be calibrated! Check that calibration procedure exists or function settings are correct.", func.NamePrefix + ":" + func.ToString());
        textToUser = LangMan.GetDialogText("function_cannot_calibrate_caption", "Function can't be calibrated");
        throw new BxErrorMessageException(
					textToUser2, textToUser);
			}
      // Checked before anything is checked out, so a rejection here needs no clean-up.
      if (!instrumentServices.IsTransferFunctionValid(func.FuncCode))
      {
        string textToUser = LangMan.GetDialogText("INVALIDUSERDEFTRANSFERFUNCTIONPOINTS", "Function '%1' can't be calibrated. User defined transfer function points should be entered in progressive order according to the span ranges. The first point must be same as Input and Output range 0% values and the last point must be equal or over to the Input and Output range 100% values.", func.ToString());
        string caption = LangMan.GetDialogText("function_cannot_calibrate_caption", "Function can't be calibrated");
        throw new BxErrorMessageException(textToUser, caption);
      }
			// Lets both catch blocks check the function back in only if CheckOutObject actually
			// succeeded. A failure during validation or view creation leaves nothing checked out.
			bool checkedOut = false;
			try
			{
				_currentFunc = func;
        _entrySettings = entrySettings;
				// Sets handler.RepeatBar.CalProcedure and builds the result view. All the
				// procedure checks below read that procedure, so they must come after this call.
				SetFunctionToEnterResultsFor(_currentFunc, notActive);
        if (handler.RepeatBar.CalProcedure.InstruFunction.IsScale())
        {
          // The accuracy class is compared by its string form against "UNDEFINED". A scale without
          // a defined class is refused with a message and a silent exception.
          if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).AccuracyClass.ToString() == "UNDEFINED")
          {
            string textToUser = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated");
            MessageBox.Show(
              LangMan.GetDialogText("ACCURACYCLASSNOTDEFINED", "Function '%1' can't be calibrated. Accuracy class not defined.", func.ToString()), textToUser,
              MessageBoxButtons.OK,
              MessageBoxIcon.Asterisk);
            throw new BxNoErrorMessageException();
          }
        }
        if (handler.RepeatBar.CalProcedure.InstruFunction.IsScale() && !_options.OptionScaleCalibration)
        {
          string textToUser = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
          MessageBox.Show(
            LangMan.GetDialogText("NOWIOPTIONMESSAGE", "Calibration is not allowed, because Weighing Instrument option is missing"), textToUser,
            MessageBoxButtons.OK,
            MessageBoxIcon.Asterisk);
          throw new BxNoErrorMessageException();
        }
        // SetFunctionToEnterResultsFor returns early for a check list without creating a result
        // view. Refusing here stops the form from being used without one.
        if (handler.RepeatBar.CalProcedure.InstruFunction.IsCheckList())
        {
          string textToUser = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
          MessageBox.Show(
            LangMan.GetDialogText("MAINTENANCENOTSUPPORTEDMESSAGE", "Check Lists are not supported in Manual Entry"), textToUser,
            MessageBoxButtons.OK,
            MessageBoxIcon.Asterisk);
          throw new BxNoErrorMessageException();
        }
        // Switch functions skip these checks. The other kinds need fully defined user transfer
        // points (when that transfer type is used) and usable error limit coordinates.
        if (!handler.RepeatBar.CalProcedure.InstruFunction.IsSwitch())
        {
          if (handler.RepeatBar.CalProcedure.InstruFunction.Relationship.TrFunType == Constants.TrFunTypes.UserDefined && !((TrUserDefinedCalPoints)handler.RepeatBar.CalProcedure.InstruFunction.Relationship).PointsCompletelyDefined())
          {
            string textToUser = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
            MessageBox.Show(
              LangMan.GetDialogText("NOTRANSFERPOINTSMESSAGE", "Calibration is not allowed, because User defined Transfer Function point definitions are not completed."), textToUser,
              MessageBoxButtons.OK,
              MessageBoxIcon.Asterisk);
            throw new BxNoErrorMessageException();
          }
          int inputValueUnitMarkerIndex = 200;
          // A null from ErrorLimitCoordinates for the given index is taken to mean the error limit
          // is not defined correctly.
          if (handler.RepeatBar.CalProcedure.ErrLimits.ErrorLimitCoordinates(inputValueUnitMarkerIndex) == null)
          {
            string textToUser = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
            MessageBox.Show(
              LangMan.GetDialogText("INVALIDERRORLIMIT", "Calibration is not allowed because Error Limit is not defined correctly, the Error Limit Function may not cross zero error level within the Output or Input span."), textToUser,
              MessageBoxButtons.OK,
              MessageBoxIcon.Asterisk);
            throw new BxNoErrorMessageException();
          }
        }

				// Check-out happens only after every validation has passed, so a refused function
				// is never left checked out.
				_instrumentServices.CheckOutObject(_currentFunc.FuncCode);
				checkedOut = true;
				InitiateRepeats(true);
      // For each starting repeat, the last saved repeat of the same type is fetched. Its points
      // replace the new ones only if it exists, has at least one non-empty point and has the same
      // point count. For example, a 5-point repeat is refilled from a 5-point earlier result, but
      // left alone if the earlier one had 4 points.
      if (handler.RepeatBar.CalProcedure.UsePreviousCalibrationValuesInManualEntry)
      {
        for (int i = 0; i < handler.RepeatBar.EventResult.Repeats.Count; i++)
        {
          CalnRepeatResult p = _instrumentServices.GetLastCalnRepeatResult(handler.RepeatBar.CalProcedure.InstruFunction, handler.RepeatBar.EventResult.Repeats[i].RepeatType);
          if (p != null && !allPointsEmpty(handler.RepeatBar.CalProcedure, p))
          {
            if (handler.RepeatBar.EventResult.Repeats[i].ResultPoints.Count == p.ResultPoints.Count)
            {
              // The count is saved before Clear because Clear sets it to zero. After the clear the
              // list is rebuilt with exactly that many converted points.
              int rPS = handler.RepeatBar.EventResult.Repeats[i].ResultPoints.Count;
              handler.RepeatBar.EventResult.Repeats[i].ResultPoints.Clear();
              for (int j = 0; j < rPS; j++)
              {
                // The converter is chosen by procedure kind. The cast of each stored point assumes
                // the earlier result holds points of the matching predefined-calc type.
                if (handler.RepeatBar.CalProcedure is CalnProcedureSwitch)
                {
                  handler.RepeatBar.EventResult.Repeats[i].ResultPoints.Add(PreDefToResultPointSwitch((ResultPointPreDefCalcSwitch)p.ResultPoints[j]));
                }
                else if (handler.RepeatBar.CalProcedure is CalnProcedureXmtr)
                {
                  handler.RepeatBar.EventResult.Repeats[i].ResultPoints.Add(PreDefToResultPointXmtr((ResultPointPreDefCalcXmtr)p.ResultPoints[j]));
                }
                else if (handler.RepeatBar.CalProcedure is CalnProcedureScale)
                {
                  handler.RepeatBar.EventResult.Repeats[i].ResultPoints.Add(PreDefToResultPointScale((ResultPointPreDefCalcScale)p.ResultPoints[j]));
                }
              }
              // Redraws the grid and graph with the refilled values straight away, since the tree
              // selection was made before this refill.
              resultView.UpdateGridAndGraphWithValues(handler.RepeatBar.EventResult.Repeats[i], true);
            }
          }
        }
      }
      }
      catch (BxNoErrorMessageException)
      {
        // Checks in before rethrowing the same exception, so the message already shown is not
        // followed by a second one.
        if (checkedOut)
          _instrumentServices.CheckInObject(_currentFunc.FuncCode);
        throw;
      }
      catch (Exception)
      {
        // Any other failure is replaced by a generic "can't be calibrated" error. The original
        // exception text is not passed on.
        if (checkedOut)
          _instrumentServices.CheckInObject(_currentFunc.FuncCode);
        string textToUser = LangMan.GetDialogText("function_cannot_calibrate_message", "Function '%1' can't be calibrated! Check that calibration procedure exists or function settings are correct.", func.NamePrefix + ":" + func.ToString());
        string capt = LangMan.GetDialogText("function_cannot_calibrate_caption", "Function can't be calibrated");
        throw new BxErrorMessageException(
          textToUser,
          capt);

			}
			// Reached only when construction fully succeeds. FormClosing releases it again once
			// closing is not cancelled.
			_keepUserLoggedInServices.IdleTimeCounterLock();
		}

    /// <summary>
    /// Builds an editable transmitter result point from a stored predefined-calc point. Only input,
    /// output and remark are copied; every other field keeps the new object's defaults.
    /// </summary>
    private ResultPointXmtr PreDefToResultPointXmtr(ResultPointPreDefCalcXmtr preDefResultPoint)
    {
      ResultPointXmtr result = new ResultPointXmtr();
      result.InputVar = preDefResultPoint.InputVar;
      result.OutputVar = preDefResultPoint.OutputVar;
      result.Remark = preDefResultPoint.Remark;
      return result;
    }

    /// <summary>
    /// Same conversion for switch points, copying set point, reset point and remark.
    /// </summary>
    private ResultPointSwitch PreDefToResultPointSwitch(ResultPointPreDefCalcSwitch preDefResultPoint)
    {
      ResultPointSwitch result = new ResultPointSwitch();
      result.SetPoint = preDefResultPoint.SetPoint;
      result.ResetPoint = preDefResultPoint.ResetPoint;
      result.Remark = preDefResultPoint.Remark;
      return result;
    }

    /// <summary>
    /// Same conversion for scale points. The weights, centric flag, point number, substitution load
    /// and its uncertainty, tare and remark are carried over.
    /// </summary>
    private ResultPointScale PreDefToResultPointScale(ResultPointPreDefCalcScale preDefResultPoint)
    {
      ResultPointScale result = new ResultPointScale();
      result.InputVar = preDefResultPoint.InputVar;
      result.OutputVar = preDefResultPoint.OutputVar;
      result.AdditionalWeight = preDefResultPoint.AdditionalWeight;
      result.IsCentricPoint = preDefResultPoint.IsCentricPoint;
      result.PointNumber = preDefResultPoint.PointNumber;
      result.SubstitutionLoad = preDefResultPoint.SubstitutionLoad;
      result.SubstitutionLoadUncertainty = preDefResultPoint.SubstitutionLoadUncertainty;
      result.TareWeight = preDefResultPoint.TareWeight;
      result.Remark = preDefResultPoint.Remark;
      return result;

    }

		/// <summary>
		/// Hooks the handler's change event to UpdateTreeView and sets the localized captions. The
		/// test-specific entries are built by joining a phase text and a test text, for example "As
		/// Found" plus " Eccentricity Test". It then stores the services and applies the IDLE
		/// button state, so Save stays disabled until a function is loaded. Finally it gives the
		/// handler a reference back to this form.
		/// </summary>
		private void MainInitialize(IInstrumentServices instrumentServices, ICalibratorServices calibratorServices)
		{
			//handle Events
			handler.AfterCalnRepeatResultChangedEvent += new EventHandler(Handler_AfterCalnRepeatResultChangedEvent);
			//Main
			Text = LangMan.GetFormText("frmManEntry", "frmManEntryCaption", "Manual Entry");
			//ToolBar
			toolBarNew.Text = LangMan.GetFormText("frmManEntry", "toolBarNew", "New");
			toolBarSave.Text = LangMan.GetFormText("frmManEntry", "toolBarSave", "Save");
			toolBarSave.ToolTipText = LangMan.GetFormText("frmManEntry", "toolBarSaveToolTip", "Store Event Results");
			toolBarClose.Text = LangMan.GetFormText("frmManEntry", "toolBarClose", "Close");
			toolBarHelp.Text = LangMan.GetFormText("frmManEntry", "toolBarHelp", "Help");
			//MenuFile
			mnuFile.Text = LangMan.GetFormText("frmManEntry", "mnuFile", "&File");
			mnuFileSaveAsXml.Text = LangMan.GetFormText("frmManEntry", "mnuFileSaveAsXml", "Save Results as File...");
			mnuFileLoadXml.Text = LangMan.GetFormText("frmManEntry", "mnuFileLoadXml", "Load File...");
			mnuItemNew.Text = LangMan.GetFormText("frmManEntry", "mnuItemNew", "New");
      mnuItemSave.Text = LangMan.GetFormText("frmManEntry", "mnuItemSave", "Save");
      mnuItemNewAsFound.Text = LangMan.GetFormText("frmManEntry", "mnuItemNewAsFound", "As Found Calibration");
      mnuItemNewAsLeft.Text = LangMan.GetFormText("frmManEntry", "mnuItemNewAsLeft", "As Left Calibration");
			mnuItemSetRepeat.Text = LangMan.GetFormText("frmManEntry", "mnuItemSetRepeat", "Set Repeat");
			mnuItemSetAsFound.Text = LangMan.GetFormText("frmManEntry", "mnuItemSetAsFound", "As Found");
			mnuItemSetAsLeft.Text = LangMan.GetFormText("frmManEntry", "mnuItemSetAsLeft", "As Left");
			mnuItemDelete.Text = LangMan.GetFormText("frmManEntry", "mnuItemDelete", "Delete");
			mnuItemDeleteAll.Text = LangMan.GetFormText("frmManEntry", "mnuItemDeleteAll", "Delete All");
			mnuFileClose.Text = LangMan.GetFormText("frmManEntry", "mnuFileClose", "&Close");
      // The main menu and the tree's context menu have parallel item sets (mnuItem... and
      // menuItem...). Both must be kept in step when captions or enabled states change.
      mnuItemNewAsFoundEccentricity.Text = LangMan.GetuniversalText("ManEntryAsFound", "As Found") + LangMan.GetuniversalText("RepeatEccentricityTest", " Eccentricity Test");
      mnuItemNewAsFoundRepeatability.Text = LangMan.GetuniversalText("ManEntryAsFound", "As Found") + LangMan.GetuniversalText("RepeatRepeatabilityTest", " Repeatability Test");
      mnuItemNewAsFoundMinimumWeight.Text = LangMan.GetuniversalText("ManEntryAsFound", "As Found") + LangMan.GetuniversalText("RepeatMinimumWeightTest", " Minimum Weight Test");
      mnuItemNewAsLeftEccentricity.Text = LangMan.GetuniversalText("ManEntryAsLeft", "As Left") + LangMan.GetuniversalText("RepeatEccentricityTest", " Eccentricity Test");
      mnuItemNewAsLeftRepeatability.Text = LangMan.GetuniversalText("ManEntryAsLeft", "As Left") + LangMan.GetuniversalText("RepeatRepeatabilityTest", " Repeatability Test");
      mnuItemNewAsLeftMinimumWeight.Text = LangMan.GetuniversalText("ManEntryAsLeft", "As Left") + LangMan.GetuniversalText("RepeatMinimumWeightTest", " Minimum Weight Test");

			//Tabpages
			tabResult.Text = LangMan.GetFormText("frmManEntry", "tabResult", "Result");
			tabConditions.Text = LangMan.GetFormText("frmManEntry", "tabConditions", "Conditions");
			tabProcedure.Text = LangMan.GetFormText("frmManEntry", "tabProcedure", "Procedure");

      //Context menu
      menuItemNew.Text = LangMan.GetFormText("frmManEntry", "mnuItemNew", "New");
      menuItemNewAsFound.Text = LangMan.GetFormText("frmManEntry", "mnuItemNewAsFound", "As Found Calibration");
      menuItemNewAsLeft.Text = LangMan.GetFormText("frmManEntry", "mnuItemNewAsLeft", "As Left Calibration");
      menuItemSetRepeat.Text = LangMan.GetFormText("frmManEntry", "mnuItemSetRepeat", "Set Repeat");
      menuItemSetAsFound.Text = LangMan.GetFormText("frmManEntry", "mnuItemSetAsFound", "As Found");
      menuItemSetAsLeft.Text = LangMan.GetFormText("frmManEntry", "mnuItemSetAsLeft", "As Left");
      menuDeleteRepeat.Text = LangMan.GetFormText("frmManEntry", "mnuItemDelete", "Delete");
      menuDeleteAll.Text = LangMan.GetFormText("frmManEntry", "mnuItemDeleteAll", "Delete All");
      menuItemNewAsFoundEccentricity.Text = LangMan.GetuniversalText("ManEntryAsFound", "As Found") + LangMan.GetuniversalText("RepeatEccentricityTest", " Eccentricity Test");
      menuItemNewAsFoundRepeatability.Text = LangMan.GetuniversalText("ManEntryAsFound", "As Found") + LangMan.GetuniversalText("RepeatRepeatabilityTest", " Repeatability Test");
      menuItemNewAsFoundMinimumWeight.Text = LangMan.GetuniversalText("ManEntryAsFound", "As Found") + LangMan.GetuniversalText("RepeatMinimumWeightTest", " Minimum Weight Test");
      menuItemNewAsLeftEccentricity.Text = LangMan.GetuniversalText("ManEntryAsLeft", "As Left") + LangMan.GetuniversalText("RepeatEccentricityTest", " Eccentricity Test");
      menuItemNewAsLeftRepeatability.Text = LangMan.GetuniversalText("ManEntryAsLeft", "As Left") + LangMan.GetuniversalText("RepeatRepeatabilityTest", " Repeatability Test");
      menuItemNewAsLeftMinimumWeight.Text = LangMan.GetuniversalText("ManEntryAsLeft", "As Left") + LangMan.GetuniversalText("RepeatMinimumWeightTest", " Minimum Weight Test");
			
			//Procedure in tabProcedure - no initialization

			_instrumentServices = instrumentServices;
			_calibratorServices = calibratorServices;
			SetButtonsAccordingToState();
			handler.frmManEntry = this;
      treeResults.SelectedImageIndex = -1;
    }
		#endregion
    
    /// <summary>
    /// Passes straight through to the result view, so it needs resultView to exist.
    /// </summary>
    public User SelectedUser
    {
      get { return resultView.SelectedUser; }
      set { resultView.SelectedUser = value; }
    }

		/// <summary>
		/// The layout is captured before anything is disposed. The view's own positions come from
		/// GetControlLocation, then the form overwrites type, window state, client size and tree
		/// width before writing the record.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
        this.ctlLocation = resultView.GetControlLocation(this.ctlLocation);
        this.ctlLocation.Type = resultView.Name;
        this.ctlLocation.State = (int)this.WindowState;
        this.ctlLocation.Width = this.ClientSize.Width;
        this.ctlLocation.Height = this.ClientSize.Height;
        this.ctlLocation.TreeSplitter = this.treeResults.Width;
        ControlLocation.Write(this.ctlLocation);

        if (components != null)
				{
				  components.Dispose();
				}
				this.resultView.Dispose();
			}
      base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
    
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmManEntry));
            this.panContainer = new System.Windows.Forms.Panel();
            this.PictureBox5 = new System.Windows.Forms.PictureBox();
            this.PictureBox4 = new System.Windows.Forms.PictureBox();
            this.PictureBox3 = new System.Windows.Forms.PictureBox();
            this.PictureBox2 = new System.Windows.Forms.PictureBox();
            this.PictureBox1 = new System.Windows.Forms.PictureBox();
            this.toolBar1 = new System.Windows.Forms.ToolBar();
            this.toolBarNew = new System.Windows.Forms.ToolBarButton();
            this.toolBarDelete = new System.Windows.Forms.ToolBarButton();
            this.toolBarPrint = new System.Windows.Forms.ToolBarButton();
            this.separator1 = new System.Windows.Forms.ToolBarButton();
            this.toolBarEdit = new System.Windows.Forms.ToolBarButton();
            this.toolBarCancel = new System.Windows.Forms.ToolBarButton();
            this.toolBarAsFound = new System.Windows.Forms.ToolBarButton();
            this.toolBarAsLeft = new System.Windows.Forms.ToolBarButton();
            this.toolBarSave = new System.Windows.Forms.ToolBarButton();
            this.separator2 = new System.Windows.Forms.ToolBarButton();
            this.toolBarClose = new System.Windows.Forms.ToolBarButton();
            this.toolBarHelp = new System.Windows.Forms.ToolBarButton();
            this.ilsToolBarIcons = new System.Windows.Forms.ImageList(this.components);
            this.mainMenu1 = new System.Windows.Forms.MainMenu(this.components);
            this.mnuFile = new System.Windows.Forms.MenuItem();
            this.mnuFileSaveAsXml = new System.Windows.Forms.MenuItem();
            this.mnuFileLoadXml = new System.Windows.Forms.MenuItem();
            this.menuItem3 = new System.Windows.Forms.MenuItem();
            this.mnuItemNew = new System.Windows.Forms.MenuItem();
            this.mnuItemNewAsFoundEccentricity = new System.Windows.Forms.MenuItem();
            this.mnuItemNewAsFoundRepeatability = new System.Windows.Forms.MenuItem();
            this.mnuItemNewAsFound = new System.Windows.Forms.MenuItem();
            this.mnuItemNewAsFoundMinimumWeight = new System.Windows.Forms.MenuItem();
            this.mnuItemNewAsLeftEccentricity = new System.Windows.Forms.MenuItem();
            this.mnuItemNewAsLeftRepeatability = new System.Windows.Forms.MenuItem();
            this.mnuItemNewAsLeft = new System.Windows.Forms.MenuItem();
            this.mnuItemNewAsLeftMinimumWeight = new System.Windows.Forms.MenuItem();
            this.menuItem7 = new System.Windows.Forms.MenuItem();
            this.mnuItemSave = new System.Windows.Forms.MenuItem();
            this.menuItem5 = new System.Windows.Forms.MenuItem();
            this.mnuItemSetRepeat = new System.Windows.Forms.MenuItem();
            this.mnuItemSetAsFound = new System.Windows.Forms.MenuItem();
            this.mnuItemSetAsLeft = new System.Windows.Forms.MenuItem();
            this.menuItem1 = new System.Windows.Forms.MenuItem();
            this.mnuItemDelete = new System.Windows.Forms.MenuItem();
            this.mnuItemDeleteAll = new System.Windows.Forms.MenuItem();
            this.menuItem8 = new System.Windows.Forms.MenuItem();
            this.mnuFileClose = new System.Windows.Forms.MenuItem();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.tabctrlInfo = new System.Windows.Forms.TabControl();
            this.tabResult = new System.Windows.Forms.TabPage();
            this.summaryView1 = new SytaFen.InstruFunSummaryUI();
            this.tabConditions = new System.Windows.Forms.TabPage();
            this.envConditionsView1 = new MileRia.EnvConditionsView();
            this.tabProcedure = new System.Windows.Forms.TabPage();
            this.calProcedureSummaryUI1 = new SytaFen.CalProcedureSummaryUI();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.toolBar2 = new System.Windows.Forms.ToolBar();
            this.treeResults = new System.Windows.Forms.TreeView();
            this.cmenuTreeView = new System.Windows.Forms.ContextMenu();
            this.menuItemNew = new System.Windows.Forms.MenuItem();
            this.menuItemNewAsFoundEccentricity = new System.Windows.Forms.MenuItem();
            this.menuItemNewAsFoundRepeatability = new System.Windows.Forms.MenuItem();
            this.menuItemNewAsFound = new System.Windows.Forms.MenuItem();
            this.menuItemNewAsFoundMinimumWeight = new System.Windows.Forms.MenuItem();
            this.menuItemNewAsLeftEccentricity = new System.Windows.Forms.MenuItem();
            this.menuItemNewAsLeftRepeatability = new System.Windows.Forms.MenuItem();
            this.menuItemNewAsLeft = new System.Windows.Forms.MenuItem();
            this.menuItemNewAsLeftMinimumWeight = new System.Windows.Forms.MenuItem();
            this.menuItem4 = new System.Windows.Forms.MenuItem();
            this.menuItemSetRepeat = new System.Windows.Forms.MenuItem();
            this.menuItemSetAsFound = new System.Windows.Forms.MenuItem();
            this.menuItemSetAsLeft = new System.Windows.Forms.MenuItem();
            this.menuItem2 = new System.Windows.Forms.MenuItem();
            this.menuDeleteRepeat = new System.Windows.Forms.MenuItem();
            this.menuDeleteAll = new System.Windows.Forms.MenuItem();
            this.ilsObjects = new System.Windows.Forms.ImageList(this.components);
            this.panel1 = new System.Windows.Forms.Panel();
            this.splitter1 = new System.Windows.Forms.Splitter();
            this.helpProvider1 = new System.Windows.Forms.HelpProvider();
            this.panContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox1)).BeginInit();
            this.tabctrlInfo.SuspendLayout();
            this.tabResult.SuspendLayout();
            this.tabConditions.SuspendLayout();
            this.tabProcedure.SuspendLayout();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // panContainer
            // 
            this.panContainer.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.panContainer.AutoScroll = true;
            this.panContainer.BackColor = System.Drawing.SystemColors.Window;
            this.panContainer.Controls.Add(this.PictureBox5);
            this.panContainer.Controls.Add(this.PictureBox4);
            this.panContainer.Controls.Add(this.PictureBox3);
            this.panContainer.Controls.Add(this.PictureBox2);
            this.panContainer.Controls.Add(this.PictureBox1);
            this.panContainer.Cursor = System.Windows.Forms.Cursors.Default;
            this.panContainer.ForeColor = System.Drawing.SystemColors.ControlText;
            this.panContainer.Location = new System.Drawing.Point(8, 72);
            this.panContainer.Name = "panContainer";
            this.panContainer.Size = new System.Drawing.Size(698, 350);
            this.panContainer.TabIndex = 3;
            // 
            // PictureBox5
            // 
            this.PictureBox5.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.PictureBox5.Image = ((System.Drawing.Image)(resources.GetObject("PictureBox5.Image")));
            this.PictureBox5.Location = new System.Drawing.Point(393, 165);
            this.PictureBox5.Name = "PictureBox5";
            this.PictureBox5.Size = new System.Drawing.Size(21, 21);
            this.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.PictureBox5.TabIndex = 23;
            this.PictureBox5.TabStop = false;
            this.PictureBox5.Visible = false;
            // 
            // PictureBox4
            // 
            this.PictureBox4.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.PictureBox4.Image = ((System.Drawing.Image)(resources.GetObject("PictureBox4.Image")));
            this.PictureBox4.Location = new System.Drawing.Point(366, 165);
            this.PictureBox4.Name = "PictureBox4";
            this.PictureBox4.Size = new System.Drawing.Size(21, 21);
            this.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.PictureBox4.TabIndex = 22;
            this.PictureBox4.TabStop = false;
            this.PictureBox4.Visible = false;
            // 
            // PictureBox3
            // 
            this.PictureBox3.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.PictureBox3.Image = ((System.Drawing.Image)(resources.GetObject("PictureBox3.Image")));
            this.PictureBox3.Location = new System.Drawing.Point(339, 165);
            this.PictureBox3.Name = "PictureBox3";
            this.PictureBox3.Size = new System.Drawing.Size(21, 21);
            this.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.PictureBox3.TabIndex = 21;
            this.PictureBox3.TabStop = false;
            this.PictureBox3.Visible = false;
            // 
            // PictureBox2
            // 
            this.PictureBox2.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.PictureBox2.Image = ((System.Drawing.Image)(resources.GetObject("PictureBox2.Image")));
            this.PictureBox2.Location = new System.Drawing.Point(312, 165);
            this.PictureBox2.Name = "PictureBox2";
            this.PictureBox2.Size = new System.Drawing.Size(21, 21);
            this.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.PictureBox2.TabIndex = 20;
            this.PictureBox2.TabStop = false;
            this.PictureBox2.Visible = false;
            // 
            // PictureBox1
            // 
            this.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.PictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("PictureBox1.Image")));
            this.PictureBox1.Location = new System.Drawing.Point(285, 165);
            this.PictureBox1.Name = "PictureBox1";
            this.PictureBox1.Size = new System.Drawing.Size(21, 21);
            this.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.PictureBox1.TabIndex = 19;
            this.PictureBox1.TabStop = false;
            this.PictureBox1.Visible = false;
            // 
            // toolBar1
            // 
            this.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
            this.toolBar1.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
            this.toolBarNew,
            this.toolBarDelete,
            this.toolBarPrint,
            this.separator1,
            this.toolBarEdit,
            this.toolBarCancel,
            this.toolBarAsFound,
            this.toolBarAsLeft,
            this.toolBarSave,
            this.separator2,
            this.toolBarClose,
            this.toolBarHelp});
            this.toolBar1.DropDownArrows = true;
            this.toolBar1.ImageList = this.ilsToolBarIcons;
            this.toolBar1.Location = new System.Drawing.Point(4, 0);
            this.toolBar1.Name = "toolBar1";
            this.toolBar1.ShowToolTips = true;
            this.toolBar1.Size = new System.Drawing.Size(870, 28);
            this.toolBar1.TabIndex = 94;
            this.toolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
            this.toolBar1.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar1_ButtonClick);
            // 
            // toolBarNew
            // 
            this.toolBarNew.ImageIndex = 0;
            this.toolBarNew.Name = "toolBarNew";
            this.toolBarNew.Text = "New";
            // 
            // toolBarDelete
            // 
            this.toolBarDelete.Enabled = false;
            this.toolBarDelete.ImageIndex = 1;
            this.toolBarDelete.Name = "toolBarDelete";
            this.toolBarDelete.Text = "Delete";
            this.toolBarDelete.Visible = false;
            // 
            // toolBarPrint
            // 
            this.toolBarPrint.Enabled = false;
            this.toolBarPrint.ImageIndex = 2;
            this.toolBarPrint.Name = "toolBarPrint";
            this.toolBarPrint.Text = "Print";
            this.toolBarPrint.Visible = false;
            // 
            // separator1
            // 
            this.separator1.Enabled = false;
            this.separator1.Name = "separator1";
            this.separator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            this.separator1.Visible = false;
            // 
            // toolBarEdit
            // 
            this.toolBarEdit.Enabled = false;
            this.toolBarEdit.ImageIndex = 3;
            this.toolBarEdit.Name = "toolBarEdit";
            this.toolBarEdit.Text = "Edit";
            this.toolBarEdit.Visible = false;
            // 
            // toolBarCancel
            // 
            this.toolBarCancel.Enabled = false;
            this.toolBarCancel.ImageIndex = 4;
            this.toolBarCancel.Name = "toolBarCancel";
            this.toolBarCancel.Text = "Cancel";
            this.toolBarCancel.Visible = false;
            // 
            // toolBarAsFound
            // 
            this.toolBarAsFound.ImageIndex = 7;
            this.toolBarAsFound.Name = "toolBarAsFound";
            this.toolBarAsFound.Text = "As Found";
            this.toolBarAsFound.Visible = false;
            // 
            // toolBarAsLeft
            // 
            this.toolBarAsLeft.ImageIndex = 8;
            this.toolBarAsLeft.Name = "toolBarAsLeft";
            this.toolBarAsLeft.Text = "As Left";
            this.toolBarAsLeft.Visible = false;
            // 
            // toolBarSave
            // 
            this.toolBarSave.Enabled = false;
            this.toolBarSave.ImageIndex = 5;
            this.toolBarSave.Name = "toolBarSave";
            this.toolBarSave.Text = "Save";
            this.toolBarSave.ToolTipText = "Store Event Results";
            // 
            // separator2
            // 
            this.separator2.Name = "separator2";
            this.separator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            // 
            // toolBarClose
            // 
            this.toolBarClose.ImageIndex = 6;
            this.toolBarClose.Name = "toolBarClose";
            this.toolBarClose.Text = "Close";
            // 
            // toolBarHelp
            // 
            this.toolBarHelp.ImageIndex = 9;
            this.toolBarHelp.Name = "toolBarHelp";
            this.toolBarHelp.Text = "Help";
            // 
            // ilsToolBarIcons
            // 
            this.ilsToolBarIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilsToolBarIcons.ImageStream")));
            this.ilsToolBarIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.ilsToolBarIcons.Images.SetKeyName(0, "");
            this.ilsToolBarIcons.Images.SetKeyName(1, "");
            this.ilsToolBarIcons.Images.SetKeyName(2, "");
            this.ilsToolBarIcons.Images.SetKeyName(3, "");
            this.ilsToolBarIcons.Images.SetKeyName(4, "");
            this.ilsToolBarIcons.Images.SetKeyName(5, "");
            this.ilsToolBarIcons.Images.SetKeyName(6, "");
            this.ilsToolBarIcons.Images.SetKeyName(7, "");
            this.ilsToolBarIcons.Images.SetKeyName(8, "");
            this.ilsToolBarIcons.Images.SetKeyName(9, "");
            // 
            // mainMenu1
            // 
            this.mainMenu1.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.mnuFile});
            // 
            // mnuFile
            // 
            this.mnuFile.Index = 0;
            this.mnuFile.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.mnuFileSaveAsXml,
            this.mnuFileLoadXml,
            this.menuItem3,
            this.mnuItemNew,
            this.menuItem7,
            this.mnuItemSave,
            this.menuItem5,
            this.mnuItemSetRepeat,
            this.menuItem1,
            this.mnuItemDelete,
            this.mnuItemDeleteAll,
            this.menuItem8,
            this.mnuFileClose});
            this.mnuFile.Text = "&File";
            // 
            // mnuFileSaveAsXml
            // 
            this.mnuFileSaveAsXml.Index = 0;
            this.mnuFileSaveAsXml.Text = "Save Results as File...";
            this.mnuFileSaveAsXml.Visible = false;
            this.mnuFileSaveAsXml.Click += new System.EventHandler(this.mnuFileSaveAsXml_Click);
            // 
            // mnuFileLoadXml
            // 
            this.mnuFileLoadXml.Index = 1;
            this.mnuFileLoadXml.Text = "Load File...";
            this.mnuFileLoadXml.Visible = false;
            // 
            // menuItem3
            // 
            this.menuItem3.Index = 2;
            this.menuItem3.Text = "-";
            this.menuItem3.Visible = false;
            // 
            // mnuItemNew
            // 
            this.mnuItemNew.Index = 3;
            this.mnuItemNew.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.mnuItemNewAsFoundEccentricity,
            this.mnuItemNewAsFoundRepeatability,
            this.mnuItemNewAsFound,
            this.mnuItemNewAsFoundMinimumWeight,
            this.mnuItemNewAsLeftEccentricity,
            this.mnuItemNewAsLeftRepeatability,
            this.mnuItemNewAsLeft,
            this.mnuItemNewAsLeftMinimumWeight});
            this.mnuItemNew.Text = "New";
            // 
            // mnuItemNewAsFoundEccentricity
            // 
            this.mnuItemNewAsFoundEccentricity.Index = 0;
            this.mnuItemNewAsFoundEccentricity.Text = "As Found Eccentricity Test Calibration";
            this.mnuItemNewAsFoundEccentricity.Click += new System.EventHandler(this.menuItemNewAsFoundEccentricity_Click);
            // 
            // mnuItemNewAsFoundRepeatability
            // 
            this.mnuItemNewAsFoundRepeatability.Index = 1;
            this.mnuItemNewAsFoundRepeatability.Text = "As Found Repeatability Test Calibration";
            this.mnuItemNewAsFoundRepeatability.Click += new System.EventHandler(this.menuItemNewAsFoundRepeatability_Click);
            // 
            // mnuItemNewAsFound
            // 
            this.mnuItemNewAsFound.Index = 2;
            this.mnuItemNewAsFound.Text = "As Found Calibration";
            this.mnuItemNewAsFound.Click += new System.EventHandler(this.menuAddAsFound_Click);
            // 
            // mnuItemNewAsFoundMinimumWeight
            // 
            this.mnuItemNewAsFoundMinimumWeight.Index = 3;
            this.mnuItemNewAsFoundMinimumWeight.Text = "As Found Minimum Weight Test Calibration";
            this.mnuItemNewAsFoundMinimumWeight.Click += new System.EventHandler(this.menuItemNewAsFoundMinimumWeight_Click);
            // 
            // mnuItemNewAsLeftEccentricity
            // 
            this.mnuItemNewAsLeftEccentricity.Index = 4;
            this.mnuItemNewAsLeftEccentricity.Text = "As Left Eccentricity Test Calibration";
            this.mnuItemNewAsLeftEccentricity.Click += new System.EventHandler(this.menuItemNewAsLeftEccentricity_Click);
            // 
            // mnuItemNewAsLeftRepeatability
            // 
            this.mnuItemNewAsLeftRepeatability.Index = 5;
            this.mnuItemNewAsLeftRepeatability.Text = "As Left Repeatability Test Calibration";
            this.mnuItemNewAsLeftRepeatability.Click += new System.EventHandler(this.menuItemNewAsLeftRepeatability_Click);
            // 
            // mnuItemNewAsLeft
            // 
            this.mnuItemNewAsLeft.Index = 6;
            this.mnuItemNewAsLeft.Text = "As Left Calibration";
            this.mnuItemNewAsLeft.Click += new System.EventHandler(this.menuAddAsLeft_Click);
            // 
            // mnuItemNewAsLeftMinimumWeight
            // 
            this.mnuItemNewAsLeftMinimumWeight.Index = 7;
            this.mnuItemNewAsLeftMinimumWeight.Text = "As Left Minimum Weight Test Calibration";
            this.mnuItemNewAsLeftMinimumWeight.Click += new System.EventHandler(this.menuItemNewAsLeftMinimumWeight_Click);
            // 
            // menuItem7
            // 
            this.menuItem7.Index = 4;
            this.menuItem7.Text = "-";
            // 
            // mnuItemSave
            // 
            this.mnuItemSave.Index = 5;
            this.mnuItemSave.Text = "Save";
            this.mnuItemSave.Click += new System.EventHandler(this.mnuItemSave_Click);
            // 
            // menuItem5
            // 
            this.menuItem5.Index = 6;
            this.menuItem5.Text = "-";
            // 
            // mnuItemSetRepeat
            // 
            this.mnuItemSetRepeat.Index = 7;
            this.mnuItemSetRepeat.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.mnuItemSetAsFound,
            this.mnuItemSetAsLeft});
            this.mnuItemSetRepeat.Text = "Set Repeat";
            this.mnuItemSetRepeat.Popup += new System.EventHandler(this.menuItemSetRepeat_Popup);
            // 
            // mnuItemSetAsFound
            // 
            this.mnuItemSetAsFound.Index = 0;
            this.mnuItemSetAsFound.Text = "As Found";
            this.mnuItemSetAsFound.Click += new System.EventHandler(this.menuItemSetAsFound_Click);
            // 
            // mnuItemSetAsLeft
            // 
            this.mnuItemSetAsLeft.Index = 1;
            this.mnuItemSetAsLeft.Text = "As Left";
            this.mnuItemSetAsLeft.Click += new System.EventHandler(this.menuItemSetAsLeft_Click);
            // 
            // menuItem1
            // 
            this.menuItem1.Index = 8;
            this.menuItem1.Text = "-";
            // 
            // mnuItemDelete
            // 
            this.mnuItemDelete.Index = 9;
            this.mnuItemDelete.Text = "Delete";
            this.mnuItemDelete.Click += new System.EventHandler(this.menuDeleteRepeat_Click);
            // 
            // mnuItemDeleteAll
            // 
            this.mnuItemDeleteAll.Index = 10;
            this.mnuItemDeleteAll.Text = "Delete All";
            this.mnuItemDeleteAll.Click += new System.EventHandler(this.menuDeleteAll_Click);
            // 
            // menuItem8
            // 
            this.menuItem8.Index = 11;
            this.menuItem8.Text = "-";
            // 
            // mnuFileClose
            // 
            this.mnuFileClose.Index = 12;
            this.mnuFileClose.Text = "&Close";
            this.mnuFileClose.Click += new System.EventHandler(this.mnuFileClose_Click);
            // 
            // saveFileDialog1
            // 
            this.saveFileDialog1.DefaultExt = "xml";
            this.saveFileDialog1.Filter = "XML Files|*.xml|All files|*.*";
            // 
            // tabctrlInfo
            // 
            this.tabctrlInfo.Controls.Add(this.tabResult);
            this.tabctrlInfo.Controls.Add(this.tabConditions);
            this.tabctrlInfo.Controls.Add(this.tabProcedure);
            this.tabctrlInfo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabctrlInfo.Location = new System.Drawing.Point(148, 0);
            this.tabctrlInfo.Multiline = true;
            this.tabctrlInfo.Name = "tabctrlInfo";
            this.tabctrlInfo.SelectedIndex = 0;
            this.tabctrlInfo.Size = new System.Drawing.Size(722, 448);
            this.tabctrlInfo.TabIndex = 95;
            this.tabctrlInfo.SelectedIndexChanged += new System.EventHandler(this.tabctrlInfo_SelectedIndexChanged);
            // 
            // tabResult
            // 
            this.tabResult.BackColor = System.Drawing.SystemColors.Window;
            this.tabResult.Controls.Add(this.panContainer);
            this.tabResult.Controls.Add(this.summaryView1);
            this.tabResult.Location = new System.Drawing.Point(4, 22);
            this.tabResult.Name = "tabResult";
            this.tabResult.Size = new System.Drawing.Size(714, 422);
            this.tabResult.TabIndex = 0;
            this.tabResult.Text = "Result";
            // 
            // summaryView1
            // 
            this.summaryView1.BackColor = System.Drawing.SystemColors.Window;
            this.summaryView1.Dock = System.Windows.Forms.DockStyle.Top;
            this.summaryView1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.summaryView1.Location = new System.Drawing.Point(0, 0);
            this.summaryView1.Name = "summaryView1";
            this.summaryView1.Size = new System.Drawing.Size(714, 72);
            this.summaryView1.TabIndex = 93;
            // 
            // tabConditions
            // 
            this.tabConditions.BackColor = System.Drawing.SystemColors.Window;
            this.tabConditions.Controls.Add(this.envConditionsView1);
            this.tabConditions.Location = new System.Drawing.Point(4, 22);
            this.tabConditions.Name = "tabConditions";
            this.tabConditions.Size = new System.Drawing.Size(714, 422);
            this.tabConditions.TabIndex = 2;
            this.tabConditions.Text = "Conditions";
            // 
            // envConditionsView1
            // 
            this.envConditionsView1.AutoScroll = true;
            this.envConditionsView1.BackColor = System.Drawing.SystemColors.Window;
            this.envConditionsView1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.envConditionsView1.InstrumentServices = null;
            this.envConditionsView1.Location = new System.Drawing.Point(0, 0);
            this.envConditionsView1.Name = "envConditionsView1";
            this.envConditionsView1.Size = new System.Drawing.Size(714, 422);
            this.envConditionsView1.TabIndex = 0;
            // 
            // tabProcedure
            // 
            this.tabProcedure.BackColor = System.Drawing.SystemColors.Window;
            this.tabProcedure.Controls.Add(this.calProcedureSummaryUI1);
            this.tabProcedure.Location = new System.Drawing.Point(4, 22);
            this.tabProcedure.Name = "tabProcedure";
            this.tabProcedure.Size = new System.Drawing.Size(714, 422);
            this.tabProcedure.TabIndex = 1;
            this.tabProcedure.Text = "Procedure";
            // 
            // calProcedureSummaryUI1
            // 
            this.calProcedureSummaryUI1.BackColor = System.Drawing.SystemColors.Window;
            this.calProcedureSummaryUI1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.calProcedureSummaryUI1.Location = new System.Drawing.Point(0, 0);
            this.calProcedureSummaryUI1.Name = "calProcedureSummaryUI1";
            this.calProcedureSummaryUI1.Size = new System.Drawing.Size(714, 422);
            this.calProcedureSummaryUI1.TabIndex = 0;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.DefaultExt = "xml";
            this.openFileDialog1.Filter = "XML Files|*.xml|All files|*.*";
            // 
            // toolBar2
            // 
            this.toolBar2.AutoSize = false;
            this.toolBar2.DropDownArrows = true;
            this.toolBar2.Location = new System.Drawing.Point(4, 28);
            this.toolBar2.Name = "toolBar2";
            this.toolBar2.ShowToolTips = true;
            this.toolBar2.Size = new System.Drawing.Size(870, 2);
            this.toolBar2.TabIndex = 96;
            // 
            // treeResults
            // 
            this.treeResults.ContextMenu = this.cmenuTreeView;
            this.treeResults.Dock = System.Windows.Forms.DockStyle.Left;
            this.treeResults.HideSelection = false;
            this.treeResults.ImageIndex = 0;
            this.treeResults.ImageList = this.ilsObjects;
            this.treeResults.Location = new System.Drawing.Point(0, 0);
            this.treeResults.Name = "treeResults";
            this.treeResults.SelectedImageIndex = 0;
            this.treeResults.ShowRootLines = false;
            this.treeResults.Size = new System.Drawing.Size(144, 448);
            this.treeResults.TabIndex = 97;
            this.treeResults.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeResults_AfterSelect);
            this.treeResults.MouseDown += new System.Windows.Forms.MouseEventHandler(this.treeResults_MouseDown);
            // 
            // cmenuTreeView
            // 
            this.cmenuTreeView.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menuItemNew,
            this.menuItem4,
            this.menuItemSetRepeat,
            this.menuItem2,
            this.menuDeleteRepeat,
            this.menuDeleteAll});
            // 
            // menuItemNew
            // 
            this.menuItemNew.Index = 0;
            this.menuItemNew.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menuItemNewAsFoundEccentricity,
            this.menuItemNewAsFoundRepeatability,
            this.menuItemNewAsFound,
            this.menuItemNewAsFoundMinimumWeight,
            this.menuItemNewAsLeftEccentricity,
            this.menuItemNewAsLeftRepeatability,
            this.menuItemNewAsLeft,
            this.menuItemNewAsLeftMinimumWeight});
            this.menuItemNew.Text = "New";
            // 
            // menuItemNewAsFoundEccentricity
            // 
            this.menuItemNewAsFoundEccentricity.Index = 0;
            this.menuItemNewAsFoundEccentricity.Text = "As Found Eccentricity Test Calibration";
            this.menuItemNewAsFoundEccentricity.Click += new System.EventHandler(this.menuItemNewAsFoundEccentricity_Click);
            // 
            // menuItemNewAsFoundRepeatability
            // 
            this.menuItemNewAsFoundRepeatability.Index = 1;
            this.menuItemNewAsFoundRepeatability.Text = "As Found Repeatability Test Calibration";
            this.menuItemNewAsFoundRepeatability.Click += new System.EventHandler(this.menuItemNewAsFoundRepeatability_Click);
            // 
            // menuItemNewAsFound
            // 
            this.menuItemNewAsFound.Index = 2;
            this.menuItemNewAsFound.Text = "As Found Calibration";
            this.menuItemNewAsFound.Click += new System.EventHandler(this.menuAddAsFound_Click);
            // 
            // menuItemNewAsFoundMinimumWeight
            // 
            this.menuItemNewAsFoundMinimumWeight.Index = 3;
            this.menuItemNewAsFoundMinimumWeight.Text = "As Found Minimum Weight Test Calibration";
            this.menuItemNewAsFoundMinimumWeight.Click += new System.EventHandler(this.menuItemNewAsFoundMinimumWeight_Click);
            // 
            // menuItemNewAsLeftEccentricity
            // 
            this.menuItemNewAsLeftEccentricity.Index = 4;
            this.menuItemNewAsLeftEccentricity.Text = "As Left Eccentricity Test Calibration";
            this.menuItemNewAsLeftEccentricity.Click += new System.EventHandler(this.menuItemNewAsLeftEccentricity_Click);
            // 
            // menuItemNewAsLeftRepeatability
            // 
            this.menuItemNewAsLeftRepeatability.Index = 5;
            this.menuItemNewAsLeftRepeatability.Text = "As Left Repeatability Test Calibration";
            this.menuItemNewAsLeftRepeatability.Click += new System.EventHandler(this.menuItemNewAsLeftRepeatability_Click);
            // 
            // menuItemNewAsLeft
            // 
            this.menuItemNewAsLeft.Index = 6;
            this.menuItemNewAsLeft.Text = "As Left Calibration";
            this.menuItemNewAsLeft.Click += new System.EventHandler(this.menuAddAsLeft_Click);
            // 
            // menuItemNewAsLeftMinimumWeight
            // 
            this.menuItemNewAsLeftMinimumWeight.Index = 7;
            this.menuItemNewAsLeftMinimumWeight.Text = "As Left Minimum Weight Test Calibration";
            this.menuItemNewAsLeftMinimumWeight.Click += new System.EventHandler(this.menuItemNewAsLeftMinimumWeight_Click);
            // 
            // menuItem4
            // 
            this.menuItem4.Index = 1;
            this.menuItem4.Text = "-";
            // 
            // menuItemSetRepeat
            // 
            this.menuItemSetRepeat.Index = 2;
            this.menuItemSetRepeat.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menuItemSetAsFound,
            this.menuItemSetAsLeft});
            this.menuItemSetRepeat.Text = "Set Repeat";
            this.menuItemSetRepeat.Popup += new System.EventHandler(this.menuItemSetRepeat_Popup);
            // 
            // menuItemSetAsFound
            // 
            this.menuItemSetAsFound.Index = 0;
            this.menuItemSetAsFound.RadioCheck = true;
            this.menuItemSetAsFound.Text = "As Found";
            this.menuItemSetAsFound.Click += new System.EventHandler(this.menuItemSetAsFound_Click);
            // 
            // menuItemSetAsLeft
            // 
            this.menuItemSetAsLeft.Index = 1;
            this.menuItemSetAsLeft.RadioCheck = true;
            this.menuItemSetAsLeft.Text = "As Left";
            this.menuItemSetAsLeft.Click += new System.EventHandler(this.menuItemSetAsLeft_Click);
            // 
            // menuItem2
            // 
            this.menuItem2.Index = 3;
            this.menuItem2.Text = "-";
            // 
            // menuDeleteRepeat
            // 
            this.menuDeleteRepeat.Index = 4;
            this.menuDeleteRepeat.Text = "Delete";
            this.menuDeleteRepeat.Click += new System.EventHandler(this.menuDeleteRepeat_Click);
            // 
            // menuDeleteAll
            // 
            this.menuDeleteAll.Index = 5;
            this.menuDeleteAll.Text = "Delete All";
            this.menuDeleteAll.Click += new System.EventHandler(this.menuDeleteAll_Click);
            // 
            // ilsObjects
            // 
            this.ilsObjects.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilsObjects.ImageStream")));
            this.ilsObjects.TransparentColor = System.Drawing.Color.Transparent;
            this.ilsObjects.Images.SetKeyName(0, "");
            this.ilsObjects.Images.SetKeyName(1, "");
            this.ilsObjects.Images.SetKeyName(2, "");
            // 
            // panel1
            // 
            this.panel1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.panel1.Controls.Add(this.tabctrlInfo);
            this.panel1.Controls.Add(this.splitter1);
            this.panel1.Controls.Add(this.treeResults);
            this.panel1.Location = new System.Drawing.Point(4, 38);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(870, 448);
            this.panel1.TabIndex = 99;
            // 
            // splitter1
            // 
            this.splitter1.Location = new System.Drawing.Point(144, 0);
            this.splitter1.Name = "splitter1";
            this.splitter1.Size = new System.Drawing.Size(4, 448);
            this.splitter1.TabIndex = 98;
            this.splitter1.TabStop = false;
            // 
            // frmManEntry
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(878, 495);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.toolBar2);
            this.Controls.Add(this.toolBar1);
            this.helpProvider1.SetHelpKeyword(this, "WordDocuments\\manualentryofcalibrationresults.htm");
            this.helpProvider1.SetHelpNavigator(this, System.Windows.Forms.HelpNavigator.Topic);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Menu = this.mainMenu1;
            this.MinimumSize = new System.Drawing.Size(600, 420);
            this.Name = "frmManEntry";
            this.Padding = new System.Windows.Forms.Padding(4, 0, 4, 16);
            this.helpProvider1.SetShowHelp(this, true);
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show;
            this.Text = "Manual Entry";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmManEntry_FormClosing);
            this.Shown += new System.EventHandler(this.frmManEntry_Shown);
            this.panContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox1)).EndInit();
            this.tabctrlInfo.ResumeLayout(false);
            this.tabResult.ResumeLayout(false);
            this.tabConditions.ResumeLayout(false);
            this.tabProcedure.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

		}
		#endregion

    #region Help methods
    /// <summary>
    /// Builds the starting set of repeats. When not at startup, it first deletes every existing
    /// repeat. For a scale, each test type that has calibration points gets AsFoundRepeatCount As
    /// Found repeats, and then the same types get AsLeftRepeatCount As Left repeats. Minimum weight
    /// is skipped when USP41RepeatabilityTest is set. For example, with counts 1 and 1 and only
    /// eccentricity and linearity points, four repeats result: AF eccentricity, AF linearity, AL
    /// eccentricity, AL linearity. Other functions get linearity repeats only.
    /// </summary>
    private void InitiateRepeats( bool startUp )
			{
        if (!startUp)
        {
        menuDeleteAll_Click(null, null);
        }

        if (handler.RepeatBar.CalProcedure is CalnProcedureScale)
        {
          // Done once at startup: for a scale the toolbar New button is disabled and the plain As
          // Found / As Left entries are relabelled as weighing tests.
          if (startUp)
          {
          toolBarNew.Enabled = false;
          menuItemNewAsFound.Text = LangMan.GetuniversalText("ManEntryAsFound", "As Found") + LangMan.GetuniversalText("RepeatWeighingTest", " Weighing Test", LangMan.ReturnTextTypes.Normal);
          menuItemNewAsLeft.Text = LangMan.GetuniversalText("ManEntryAsLeft", "As Left") + LangMan.GetuniversalText("RepeatWeighingTest", " Weighing Test", LangMan.ReturnTextTypes.Normal);
          mnuItemNewAsFound.Text = LangMan.GetuniversalText("ManEntryAsFound", "As Found") + LangMan.GetuniversalText("RepeatWeighingTest", " Weighing Test", LangMan.ReturnTextTypes.Normal);
          mnuItemNewAsLeft.Text = LangMan.GetuniversalText("ManEntryAsLeft", "As Left") + LangMan.GetuniversalText("RepeatWeighingTest", " Weighing Test", LangMan.ReturnTextTypes.Normal);
            
          }
          if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).EccentricityCalnPoints.Count > 0)
          {
            for (int i = 0; i < handler.RepeatBar.CalProcedure.AsFoundRepeatCount; i++)
            {
              handler.RepeatBar.BxAddRepeat(false, RepeatTypes.Eccentricity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
            }
          }
          if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).RepeatabilityCalnPoints.Count > 0)
          {
            for (int i = 0; i < handler.RepeatBar.CalProcedure.AsFoundRepeatCount; i++)
            {
              handler.RepeatBar.BxAddRepeat(false, RepeatTypes.Repeatability, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
            }
          }
          if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).LinearityCalnPoints.Count > 0)
          {
            for (int i = 0; i < handler.RepeatBar.CalProcedure.AsFoundRepeatCount; i++)
            {
              handler.RepeatBar.BxAddRepeat(false, RepeatTypes.Linearity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
            }
          }
          if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).MinimumWeightCalnPoints.Count > 0 && !((CalnProcedureScale)handler.RepeatBar.CalProcedure).USP41RepeatabilityTest)
          {
            for (int i = 0; i < handler.RepeatBar.CalProcedure.AsFoundRepeatCount; i++)
            {
              handler.RepeatBar.BxAddRepeat(false, RepeatTypes.MinimumWeight, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
            }
          }
          if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).EccentricityCalnPoints.Count > 0)
          {
            for (int i = 0; i < handler.RepeatBar.CalProcedure.AsLeftRepeatCount; i++)
            {
              handler.RepeatBar.BxAddRepeat( true, RepeatTypes.Eccentricity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
            }
          }
          if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).RepeatabilityCalnPoints.Count > 0)
          {
            for (int i = 0; i < handler.RepeatBar.CalProcedure.AsLeftRepeatCount; i++)
            {
              handler.RepeatBar.BxAddRepeat(true, RepeatTypes.Repeatability, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
            }
          }
          if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).LinearityCalnPoints.Count > 0)
          {
            for (int i = 0; i < handler.RepeatBar.CalProcedure.AsLeftRepeatCount; i++)
            {
              handler.RepeatBar.BxAddRepeat(true, RepeatTypes.Linearity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
            }
          }

          if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).MinimumWeightCalnPoints.Count > 0 && !((CalnProcedureScale)handler.RepeatBar.CalProcedure).USP41RepeatabilityTest)
          {
            for (int i = 0; i < handler.RepeatBar.CalProcedure.AsLeftRepeatCount; i++)
            {
              handler.RepeatBar.BxAddRepeat(true, RepeatTypes.MinimumWeight, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
            }
          }
        }
        else
        {
          // At startup, hides the scale-only test entries in both menus for switch and transmitter
          // functions.
          if (startUp)
          {
            menuItemNewAsFoundEccentricity.Visible = false;
            menuItemNewAsFoundMinimumWeight.Visible = false;
            menuItemNewAsFoundRepeatability.Visible = false;
            menuItemNewAsLeftEccentricity.Visible = false;
            menuItemNewAsLeftMinimumWeight.Visible = false;
            menuItemNewAsLeftRepeatability.Visible = false;

            mnuItemNewAsFoundEccentricity.Visible = false;
            mnuItemNewAsFoundMinimumWeight.Visible = false;
            mnuItemNewAsFoundRepeatability.Visible = false;
            mnuItemNewAsLeftEccentricity.Visible = false;
            mnuItemNewAsLeftMinimumWeight.Visible = false;
            mnuItemNewAsLeftRepeatability.Visible = false;
          }
          for (int i = 0; i < handler.RepeatBar.CalProcedure.AsFoundRepeatCount; i++)
          {
            handler.RepeatBar.BxAddRepeat(false, RepeatTypes.Linearity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
          }
          for (int i = 0; i < handler.RepeatBar.CalProcedure.AsLeftRepeatCount; i++)
          {
            handler.RepeatBar.BxAddRepeat( true, RepeatTypes.Linearity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
          }
        }
        // If both repeat counts are zero, or a scale has no points of any type, one As Found
        // linearity repeat is added so the tree is never empty.
        if (treeResults.Nodes.Count < 1) // default to linearity test
        {
          handler.RepeatBar.BxAddRepeat(false, RepeatTypes.Linearity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
        }
        // Selecting the first node fires treeResults_AfterSelect, which sets
        // handler.CurrentCalnResult and fills the view. The New and Set Repeat handlers rely on
        // that selection.
        treeResults.SelectedNode = treeResults.Nodes[0];
      }


		/// <summary>
		/// Loads the procedure for the function and shows it in the summary controls. It stores the
		/// procedure in the RepeatBar and creates the result view on the first call only. It then
		/// loads calibrators behind a wait window, docks and configures the view, and switches to
		/// ENTERING_RESULT.
		/// </summary>
		private void SetFunctionToEnterResultsFor( FuncBase func, bool notActive)
		{
			panContainer.SuspendLayout();
			// Appends to the existing caption, so the function name follows the localized form
			// title set in MainInitialize.
			Text += " - " + func.NamePrefix + "/" + func.ToString();
			CalnProcedure cp = _instrumentServices.GetProcedure( func.FuncCode, false, notActive );
			calProcedureSummaryUI1.SetAdjustIfVisible(_entrySettings.AdjustIfVisible);
      calProcedureSummaryUI1.SetAdjustToVisible(_entrySettings.AdjustToVisible);
      calProcedureSummaryUI1.SetdontAdjustIfVisible(_entrySettings.DontAdjustIfVisible);
      calProcedureSummaryUI1.SetAdjustNoteVisible(_entrySettings.AdjustNoteVisible);
      calProcedureSummaryUI1.SetBeforeNoteVisible(_entrySettings.BeforeNoteVisible);
      calProcedureSummaryUI1.SetAfterNoteVisible(_entrySettings.AfterNoteVisible);
      calProcedureSummaryUI1.SetWorkorderVisible(_entrySettings.WorkorderVisible);
			calProcedureSummaryUI1.SetData(cp);
			summaryView1.SetData(cp.InstruFunction);
			//create result entry view only when needed
			handler.RepeatBar.CalProcedure = cp;
			if (resultView == null)
			{
				if (cp.InstruFunction.IsSwitch())
				{
					summaryView1.SetResetMultip(((CalnProcedureSwitch)cp).ResetErrMult.ToString());
					resultView = new ResultEntryViewSwitch(_instrumentServices, _calibratorServices, _entrySettings, handler);
				}
				else if (cp.InstruFunction.IsScale())
				{
					resultView = new ResultEntryViewScale(_instrumentServices, _calibratorServices, _entrySettings,handler);
					((ResultEntryViewScale)resultView).SetEccPicture(GetEccImage(((CalnProcedureScale)cp).EccentricityCalnPoints.Count));
				}
				else if (cp.InstruFunction.IsCheckList())
				{
					// Returns before the wait window, docking and ResumeLayout, leaving resultView
					// null. The constructor's check list test then refuses the function.
					return;
				}
				else
				{
					resultView = new ResultEntryViewXmtr(_instrumentServices, _calibratorServices, _entrySettings, handler);
				}
			}
      Cursor = Cursors.WaitCursor;
      try
      {
        // Shown topmost and centred. DoEvents lets it paint before the calibrator list is loaded
        // on this same thread.
        frmWait waitForReadingData = new frmWait(LangMan.GetFormText("frmWaitManEntryCaption", "Reading data"), LangMan.GetFormText("frmWaitManEntryMsg", "Please wait!"));
        waitForReadingData.TopMost = true;
        waitForReadingData.StartPosition = FormStartPosition.CenterScreen;
        waitForReadingData.Show();
        Application.DoEvents();
        try
        {
          this.GetResultEntry();
        }
        catch (System.Exception exc)
        {
          throw exc;
        }
        finally
        {
          // Closed and disposed in finally, so a failure while loading calibrators does not leave
          // the wait window open.
          waitForReadingData.Close();
          waitForReadingData.Dispose();
        }
      }
      finally
      {
      Cursor = Cursors.Default;
      }
      resultView.Dock = DockStyle.Fill;
			panContainer.Controls.Add(resultView);
			resultView.CalProcedure = cp;
			resultView.UserArray = _instrumentServices.GetUserList();
			resultView.SetColumnCaptions(cp.InstruFunction);
			resultView.Visible = true;
			panContainer.ResumeLayout();
			_state = States.ENTERING_RESULT;
			SetButtonsAccordingToState();
      UpdateTreeView();

		}

		/// <summary>
		/// Fills the result view's calibrator list in the order given by the entry settings.
		/// </summary>
		private void GetResultEntry()
		{
        this.resultView.LoadCalibratorsList(_entrySettings.CalibratorSortOrder);
		}

		//grb event handler to get info when ResultRepeat has changed in RepeatBar
		private void Handler_AfterCalnRepeatResultChangedEvent(object sender, EventArgs e)
		{
			UpdateTreeView();
		}

		/// <summary>
		/// Keeps tree nodes in step with repeats by index. For each repeat it asks the RepeatBar
		/// for a fresh node and copies that node's text and icons onto the existing node at the
		/// same position, so it needs at least as many tree nodes as repeats. For a scale, every
		/// New entry is first enabled. Then each phase/type pair that already exists disables its
		/// entry, which allows one repeat per eccentricity, linearity and repeatability test per
		/// phase. For example, with AF linearity and AL eccentricity, "New As Found Calibration"
		/// and "New As Left Eccentricity" are disabled.
		/// </summary>
		internal  void UpdateTreeView()
		{
			if (handler.RepeatBar.EventResult != null)
			{
        if (handler.RepeatBar.CalProcedure.InstruFunction.IsScale())
        {
          this.menuItemNewAsFoundEccentricity.Enabled = true;
          this.mnuItemNewAsFoundEccentricity.Enabled = true;
          this.menuItemNewAsFound.Enabled = true;
          this.mnuItemNewAsFound.Enabled = true;
          this.menuItemNewAsFoundRepeatability.Enabled = true;
          this.mnuItemNewAsFoundRepeatability.Enabled = true;
          this.menuItemNewAsLeftEccentricity.Enabled = true;
          this.mnuItemNewAsLeftEccentricity.Enabled = true;
          this.menuItemNewAsLeft.Enabled = true;
          this.mnuItemNewAsLeft.Enabled = true;
          this.menuItemNewAsLeftRepeatability.Enabled = true;
          this.mnuItemNewAsLeftRepeatability.Enabled = true;
        }
				for (int i = 0; i < handler.RepeatBar.EventResult.Repeats.Count; i++)
				{
					CalnRepeatResult cr = handler.RepeatBar.EventResult.Repeats[i];
					TreeNode tn = handler.RepeatBar.GetTreeNodeByCalnRepeatResult( cr) ;
					treeResults.Nodes[i].Text = tn.Text ;
					treeResults.Nodes[i].SelectedImageIndex = tn.SelectedImageIndex;
					treeResults.Nodes[i].ImageIndex = tn.ImageIndex;
				  if (handler.RepeatBar.CalProcedure.InstruFunction.IsScale())
          {
            if (cr.RepeatType == RepeatTypes.Eccentricity && cr.CalnPhase == CalnPhases.AsFound)
            {
              this.menuItemNewAsFoundEccentricity.Enabled = false;
              this.mnuItemNewAsFoundEccentricity.Enabled = false;  
            }
            if (cr.RepeatType == RepeatTypes.Linearity && cr.CalnPhase == CalnPhases.AsFound)
            {
              this.menuItemNewAsFound.Enabled = false;
              this.mnuItemNewAsFound.Enabled = false; 
            }
            if (cr.RepeatType == RepeatTypes.Repeatability && cr.CalnPhase == CalnPhases.AsFound)
            {
              this.menuItemNewAsFoundRepeatability.Enabled = false;
              this.mnuItemNewAsFoundRepeatability.Enabled = false; 
            }
            if (cr.RepeatType == RepeatTypes.Eccentricity && cr.CalnPhase == CalnPhases.AsLeft)
            {
              this.menuItemNewAsLeftEccentricity.Enabled = false;
              this.mnuItemNewAsLeftEccentricity.Enabled = false;     
            }
            if (cr.RepeatType == RepeatTypes.Linearity && cr.CalnPhase == CalnPhases.AsLeft)
            {
              this.menuItemNewAsLeft.Enabled = false;
              this.mnuItemNewAsLeft.Enabled = false;
            }
            if (cr.RepeatType == RepeatTypes.Repeatability && cr.CalnPhase == CalnPhases.AsLeft)
            {
              this.menuItemNewAsLeftRepeatability.Enabled = false;
              this.mnuItemNewAsLeftRepeatability.Enabled = false; 
            }
            // Minimum weight entries are only hidden under USP41RepeatabilityTest; they are never
            // disabled by existing repeats.
            if (((CalnProcedureScale)handler.RepeatBar.CalProcedure).USP41RepeatabilityTest)
            {
              this.menuItemNewAsFoundMinimumWeight.Visible = false;
              this.mnuItemNewAsFoundMinimumWeight.Visible = false;  
              this.menuItemNewAsLeftMinimumWeight.Visible = false;
              this.mnuItemNewAsLeftMinimumWeight.Visible = false;
            }
          }

				}
			}
		}

		//state handling
		private void SetButtonsAccordingToState()
		{
			// Save and Cancel are usable only while entering results; Close is always enabled.
			toolBarSave.Enabled = ( _state == States.ENTERING_RESULT);
			toolBarCancel.Enabled = ( _state == States.ENTERING_RESULT);
			toolBarClose.Enabled = true;
		}

		/// <summary>
		/// saves repeats from ui to database, clears all repeats from ui and updatet treeview accordingly
		/// </summary>
		private bool SaveRepeats(EntrySettings settings, bool clearRepeats)
		{
			 //we must clone the repeats to see if the save goes ok
			//then later to remove added by next and previous in index array
			#region Clone result
			EventResult resultClone = resultView.GetEventResult();

			//make clone
			BinaryFormatter bin = new BinaryFormatter();
			// Serializing and deserializing through memory gives an independent deep copy. Its
			// repeat count is the baseline that the failure path uses to remove repeats added
			// during this save.
			MemoryStream ms = new MemoryStream();
			bin.Serialize(ms, resultClone);
			ms.Seek(0, SeekOrigin.Begin);
			EventResult resultBeforeSave = (EventResult) bin.Deserialize(ms);
			ms.Close();
			#endregion

			// Snapshot of the current tree nodes, restored if the save fails after extra repeats
			// were added.
			TreeNode[] nodes = new TreeNode[treeResults.Nodes.Count];
			int i = 0;
			foreach (TreeNode tn in treeResults.Nodes)
			{
				nodes[i] = tn;
				++i;
			}

			if (resultClone == null || resultClone.Repeats.Count < 1)
				return true;
      bool asFoundFound = false;
      bool asLeftFound = false;

			// A result with no entered point at all is refused. InitiateRepeats(false) then
			// deletes everything typed so far and rebuilds the starting repeats.
			if (!resultClone.Repeats.HasAnyRepeatAnyEnteredResultPoint())
        {
          string text = LangMan.GetuniversalText("manenter_saving_no_results", "Saving empty calibration is not allowed!");
          string caption = LangMan.GetuniversalText("error_heading", "Error");
          MessageBox.Show(this, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Stop);
          InitiateRepeats(false);
          return false;
        }
        if (settings.DenyPointSkipping && this.HasAnyRepeatSkippedPoint(resultClone))
        {
          string text = LangMan.GetuniversalText("manenter_saving_point_skipping_denied", "Points cannot be skipped, please enter valid values for all points!");
          string caption = LangMan.GetuniversalText("error_heading", "Error");
          MessageBox.Show(this, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Stop);
          return false;
        }
        // Only one of these two confirmations is asked. "All skipped" (some repeat has no valid
        // point) takes priority over "some empty points". Answering No aborts the save.
        if (this.AreAllPointsSkipped(resultClone))
        {
          string text = LangMan.GetuniversalText("manenter_saving_all_points_skipped", "All of the result points are skipped in some of the repeats, are you sure you want to save the calibration results?");
          string caption = this.Text;
          if (MessageBox.Show(this, text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
          {
            return false;
          }
        }
        else if (IsEmptyPoints(resultClone))
        {
          string text = LangMan.GetuniversalText("manenter_saving_empty_points_exist", "There are empty calibration points, which are interpreted as skipped points. Do you want to save the calibration?");
          string caption = this.Text;
          if (MessageBox.Show(this, text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
          {
            return false;
          }
        }
        // Skipped points need a non-blank remark when the setting requires it; a remark of only
        // whitespace counts as missing.
        if (settings.RequireAbnormalPointNote && IsAnySkippedPointWithoutNote(resultClone))
        {
          string text = LangMan.GetuniversalText("manenter_saving_skipped_note_required", "Please give note for all skipped points!");
          string caption = LangMan.GetuniversalText("error_heading", "Error");
          MessageBox.Show(this, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Stop);
          return false;
        }

        // Runs when either the user setting warns or the procedure rejects overdue calibrators. A
        // true result from VerifyModuleCalibrationsOverdued aborts the save.
        if (settings.WarnIfCalibratorOverDue || resultClone.CalnProcedure.RejectIfCalibratorOverdue)
			{
				OverdueCalHandler och = new OverdueCalHandler(this);
        if (och.VerifyModuleCalibrationsOverdued(resultClone, resultView.CalibratorList, settings.WarnIfCalibratorOverDue, resultClone.CalnProcedure.RejectIfCalibratorOverdue))
				{
					return false;
				}
			}
			// Three checks in order: one date-time format across repeats, every As Left after
			// every As Found, and strictly increasing repeat times. The first failure stops the
			// save.
			if (settings.ChronologicalValidation)
			{
				if (!resultClone.Repeats.AreAllRepeatInSameDateTimeFormat())
				{
					string text = LangMan.GetuniversalText("manenter_saving_different_datetime_format_denied", "Date and Time format is different in some repeats, please use the same format in all repeats!");
					string caption = LangMan.GetuniversalText("error_heading", "Error");
					MessageBox.Show(this, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Stop);
					return false;

				}
				if (!resultClone.Repeats.AreAllAsLeftAfterAllAsFound())
				{
					string text = LangMan.GetuniversalText("manenter_saving_asFound_after_asLeft_denied", "You are not allowed to save AsLeft repeats before AsFound repeats, please enter the calibration repeats in chronological order");
					string caption = LangMan.GetuniversalText("error_heading", "Error");
					MessageBox.Show(this, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Stop);
					return false;
				}
				if (!resultClone.Repeats.AreAllRepeatsInChronologicalOrder())
				{
					string text = LangMan.GetuniversalText("manenter_saving_non-chronological_time_denied", "You are not allowed to save calibration repeats with the same time or in non-chronological order, please give an unique chronological time for each repeat!");
					string caption = LangMan.GetuniversalText("error_heading", "Error");
					MessageBox.Show(this, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Stop);
					return false;
				}
			}

      // Called only after validation passed, so the checks above see the points as entered.
      resultClone.SetEqualSkippedStatusForPoints();

      asFoundFound = false;
      asLeftFound = false;
      for (int repeatIndex = 0; repeatIndex < resultClone.Repeats.Count; repeatIndex++)
      {
        if (resultClone.Repeats[repeatIndex].CalnPhase == CalnPhases.AsFound && resultClone.Repeats[repeatIndex].ResultPoints.Count>0)
          asFoundFound = true;
        if (resultClone.Repeats[repeatIndex].CalnPhase == CalnPhases.AsLeft && resultClone.Repeats[repeatIndex].ResultPoints.Count > 0)
          asLeftFound = true;
      }


      // Offered only when some As Found repeat has points and no As Left repeat has any. Answering
      // Yes appends one As Left copy per As Found repeat with points, plus a matching tree node.
      // The loop bound is read before the loop, so repeats appended during it are not visited
      // again. For example, AF linearity and AF eccentricity with points gain two As Left repeats.
      if (asFoundFound && !asLeftFound && settings.SaveAsBothAllowed)
      {
        string text = LangMan.GetuniversalText("manenter_save_AsBoth", "Do you want to Save As Both?");
        string caption = LangMan.GetuniversalText("Saving_heading", "Calibration saving");

        if (MessageBox.Show(this, text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
        {
          int rCount = resultClone.Repeats.Count;
          for (int repeatIndex = 0; repeatIndex < rCount; repeatIndex++)
          {
            if (resultClone.Repeats[repeatIndex].CalnPhase == CalnPhases.AsFound && resultClone.Repeats[repeatIndex].ResultPoints.Count > 0)
            {
              CalnRepeatResult crpl = resultClone.CreateRepeatResult(true, resultClone.Repeats[repeatIndex].RepeatType, settings.DisplayInputAndOutput);
              crpl.SaveSource = ValtaRa.Constants.SaveSources.CopyEvent;
              treeResults.Nodes.Add(handler.RepeatBar.GetTreeNodeByCalnRepeatResult(crpl));
              // The last repeat is the one CreateRepeatResult has just added, so the As Found data
              // is copied into it.
              CopyAsFoundResultToAsLeft(resultClone, resultClone.Repeats[repeatIndex], resultClone.Repeats[resultClone.Repeats.Count - 1]);
            }
          }
        }
      }


      try
			{
				Cursor = Cursors.WaitCursor;
        // A second deep copy is what gets saved. resultClone is kept separately for the pass/fail
        // dialogs.
        bin = new BinaryFormatter();
        ms = new MemoryStream();
        bin.Serialize(ms, resultClone);
        ms.Seek(0, SeekOrigin.Begin);
        EventResult resultToSave = (EventResult)bin.Deserialize(ms);
        ms.Close();
				//save without delete
				_instrumentServices.SaveEventResult( resultToSave, false, true,false,false,0,false );
				ShowResultWindow(resultClone);
				// Only an open work order is considered. It may be updated when status updates are
				// allowed at save, or when they are allowed at approval and the work order already
				// has approved calibrations.
				if (_instrumentServices.GetWorkorderStatus(resultToSave.CalnProcedure.DbCode) == Constants.WorkOrderStatuses.Open)
				{
					if (_entrySettings.WorkOrderStatusUpdateAllowedAtSave)
					{
						UpdateWorkorderStatusIfUserWants(resultToSave);
					}
					else if (_entrySettings.WorkOrderStatusUpdateAllowedAtApprove && _instrumentServices.HasWorkOrderApprovedCalibrations(resultToSave.CalnProcedure.DbCode))
					{
						UpdateWorkorderStatusIfUserWants(resultToSave);
					}
					
				}

				_state = States.ENTERING_RESULT;
				SetButtonsAccordingToState();
        // Clearing the unsaved flag stops FormClosing from asking to save again.
        handler.DataChangedButNotSaved = false;
				// True from the Save button and menu, which start a fresh set of repeats after
				// saving. False from the close path, where the form is about to go away.
				if (clearRepeats)
				{
					InitiateRepeats(false);
				}
				return true;
			}
			catch (Exception exc)
			{
				//clean up
				//if add or save fails repeats may have been added in ev of handler.RepeatBar and in ui in this form
				//we must clear this repeats if any
				try
				{
					// Repeats appended during this save are removed from the end. For example,
					// with a baseline of 2 and 4 now, indexes 3 and 2 go. The tree is then
					// restored from the snapshot. Any error in this clean-up is swallowed so the
					// save error below is still reported.
					if (this.handler.RepeatBar.EventResult.Repeats.Count > resultBeforeSave.Repeats.Count)
					{
						for (int r = this.handler.RepeatBar.EventResult.Repeats.Count; r > resultBeforeSave.Repeats.Count; --r)
						{
							this.handler.RepeatBar.EventResult.Repeats.RemoveAt(r - 1);
						}

						this.treeResults.Nodes.Clear();
						this.treeResults.Nodes.AddRange(nodes);
						this.UpdateTreeView();
					}
				}
				catch
				{
				}


				// An inner exception whose message is "CANCEL" ends the save silently. Any other
				// inner exception, or none, shows the outer exception's message.
				if ( exc.InnerException != null )
				{
				  if (exc.InnerException.Message.ToString() != "CANCEL")
				  {
				    string textToUser2 = LangMan.GetDialogText("manenter_saving_failed", "The result was not saved because some problem occured. The error message was: %1", exc.Message);
				    string textToUser = LangMan.GetuniversalText("error_heading", "Error");

				    MessageBox.Show(this, textToUser2, textToUser, MessageBoxButtons.OK, MessageBoxIcon.Stop);
				  }
				}
				else
				{
				  string textToUser2 = LangMan.GetDialogText("manenter_saving_failed", "The result was not saved because some problem occured. The error message was: %1", exc.Message);
				  string textToUser = LangMan.GetuniversalText("error_heading", "Error");

				  MessageBox.Show(this, textToUser2, textToUser, MessageBoxButtons.OK, MessageBoxIcon.Stop);
				}
        return false;
			}
			finally
			{
				Cursor = Cursors.Default;
			}

		}

    /// <summary>
    /// With automatic update the work order is set to Done without asking; otherwise the user is
    /// asked and only Yes changes it.
    /// </summary>
    private void UpdateWorkorderStatusIfUserWants(EventResult newEvent)
    {
      string textToUser = LangMan.GetDialogText("update_wo_status_text", "Do you want to update the Work Order State to Done?");
      string textTocaption = LangMan.GetuniversalText("update_wo_status_heading", "Update Work Order State");
      if (_entrySettings.AutomaticWorkOrderStatusUpdate)
      {
        _instrumentServices.SetWorkorderStatus(newEvent.CalnProcedure.DbCode, Constants.WorkOrderStatuses.Done);
      }
      else if (MessageBox.Show(this, textToUser, textTocaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
      {
        _instrumentServices.SetWorkorderStatus(newEvent.CalnProcedure.DbCode, Constants.WorkOrderStatuses.Done);
      }
    }

    /// <summary>
    /// Shows one modal pass/fail dialog per repeat that has points, in repeat order, reusing the
    /// same dialog object.
    /// </summary>
    private void ShowResultWindow(EventResult eventResult)
    {
      frmPassFailDialog dlg = new frmPassFailDialog();
      foreach (CalnRepeatResult cr in eventResult.Repeats)
      {
        if (cr.ResultPoints.Count > 0)
        {
          dlg.ShowDialog(cr, eventResult.CalnProcedure);
        }
      }
    }

    /// <summary>
    /// Turns the target repeat into an As Left copy of fromcr. It copies the general repeat data,
    /// rebuilds the point list with new points bound to ev, and then sets phase, task time and
    /// repeat type. The foreach casts assume the points match the procedure kind.
    /// </summary>
    private void CopyAsFoundResultToAsLeft(EventResult ev, CalnRepeatResult fromcr, CalnRepeatResult cr)
		{
			
			ev.CopyRepeatDataProbablySameInNewResult(fromcr, cr);

			// Cleared first so the target ends up with exactly the source's points and no
			// leftovers from CreateRepeatResult.
			cr.ResultPoints.Clear();
			if (ev.CalnProcedure is CalnProcedureXmtr)
			{
				foreach (ResultPointXmtr xp in fromcr.ResultPoints)
				{
					ResultPointXmtr nxp = new ResultPointXmtr(ev);
					nxp.InputVar = xp.InputVar;
					nxp.OutputVar = xp.OutputVar;
					nxp.Remark = xp.Remark;
					cr.ResultPoints.Add(nxp);
				}
			}
			else if (ev.CalnProcedure is CalnProcedureSwitch)
			{
				foreach (ResultPointSwitch xp in fromcr.ResultPoints)
				{
					ResultPointSwitch nxp = new ResultPointSwitch(ev);
					nxp.SetPoint = xp.SetPoint;
					nxp.ResetPoint = xp.ResetPoint;
					nxp.Remark = xp.Remark;
					cr.ResultPoints.Add(nxp);
				}
			}
			else if (ev.CalnProcedure is CalnProcedureScale)
			{
				foreach (ResultPointScale xp in fromcr.ResultPoints)
				{
					ResultPointScale nxp = new ResultPointScale(ev);
					nxp.InputVar = xp.InputVar;
					nxp.OutputVar = xp.OutputVar;
					nxp.AdditionalWeight = xp.AdditionalWeight;
					nxp.IsCentricPoint = xp.IsCentricPoint;
					nxp.PointNumber = xp.PointNumber;
					nxp.SubstitutionLoad = xp.SubstitutionLoad;
					nxp.SubstitutionLoadUncertainty = xp.SubstitutionLoadUncertainty;
					nxp.TareWeight = xp.TareWeight;
					nxp.Remark = xp.Remark;
					cr.ResultPoints.Add(nxp);
				}
			}

			cr.CalnPhase = CalnPhases.AsLeft;
			cr.TaskTime = fromcr.TaskTime;
			cr.RepeatType = fromcr.RepeatType;
		}
		#endregion

		#region Event handler methods
		//toolbar events
		private void toolBar1_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
		{
			// Any exception from a button action is shown as a warning and the form stays open.
			try
			{
        if (e.Button == toolBarSave)
				{
          // The boolean result is not used here. A failed save has already shown its own message.
          SaveRepeats(_entrySettings, true);
          
				}
				else if (e.Button == toolBarCancel)
				{
					_state = States.IDLE;
					SetButtonsAccordingToState();
				}
				else if (e.Button == toolBarClose)
				{
					Close();
				}
				else if (e.Button == toolBarNew)
				{
					// Writes the view's general fields into the selected repeat before a new
					// repeat is created.
					if (handler.CurrentCalnResult != null)
						resultView.UpdateGeneralDataWithUI(handler.CurrentCalnResult);
					handler.RepeatBar.CreateNewRepeat(treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
				}
        else if (e.Button == toolBarHelp)
        {
          // Opens the same help file and keyword that the form's HelpProvider uses for F1.
          Help.ShowHelp(new Control(), ValleRo.Helpers.GenerateHelpFilePath(Application.StartupPath), helpProvider1.GetHelpKeyword(this));
        }
      }
			catch (Exception exc)
			{
				MessageBox.Show(this, exc.Message.ToString(), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
		}

		//menu events
		// Stop executing, close calibration form and go to startup page
		private void mnuFileClose_Click(object sender, EventArgs e)
		{
			Close();
		}

    // save event as file
    private void mnuFileSaveAsXml_Click(object sender, EventArgs e)
    {
      // get eventResult from view
      EventResult ev = this.resultView.GetEventResult();
      // Proposed file name is the position ID followed by the result's long date.
      this.saveFileDialog1.FileName = ev.InstruFunction.PositionID + " " + ev.Time.ToLongDateString();
      if (this.saveFileDialog1.ShowDialog(this) == DialogResult.OK)
      {
        try
        {
          // Create an XmlSerializer for the EventResult type.
          XmlSerializer ser = new XmlSerializer(typeof(EventResult));
          // The XML holds the whole EventResult as XmlSerializer writes it. Any failure shows the
          // full exception text.
          StreamWriter fs = new StreamWriter(this.saveFileDialog1.FileName);
          ser.Serialize(fs, ev);

          // write and close
          fs.Flush();
          fs.Close();
        }
        catch (Exception exc)
        {
          MessageBox.Show(this, exc.ToString(), "Serialization Error",
            MessageBoxButtons.OK, MessageBoxIcon.Stop);
        }
      }
    }

    private void treeResults_AfterSelect(object sender, TreeViewEventArgs e)
    {
      // Each tree node's Tag is the CalnRepeatResult it stands for. This is the only place
      // CurrentCalnResult follows the selection, and the conditions view and grid are refreshed
      // from it.
      this.handler.CurrentCalnResult = (CalnRepeatResult)treeResults.SelectedNode.Tag;
			this.resultView.CopyConditions(this.handler.CurrentCalnResult, this.treeResults);
			this.handler.EnvConditionsView.UpdateUIWithCalnRepeatData(this.handler.CurrentCalnResult, this.handler.RepeatBar.CalProcedure.InstruFunction);
      bool showAll = true;
			this.resultView.UpdateGridAndGraphWithValues(this.handler.CurrentCalnResult, showAll);
    }
    
    /// <summary>
    /// Selects and focuses the newest repeat; the tree must hold at least one node.
    /// </summary>
    internal  void FocusOnLastRepeatInTreeResults()
		{
      treeResults.SelectedNode = treeResults.Nodes[treeResults.Nodes.Count-1];
      treeResults.Focus();
		}

    /// <summary>
    /// Like the other New handlers, it writes the view's general fields into the selected repeat
    /// before adding. This one adds an As Found linearity repeat, the plain calibration (weighing
    /// test for scales).
    /// </summary>
    private void menuAddAsFound_Click(object sender, EventArgs e)
    {
			if (this.handler.CurrentCalnResult != null)
				this.resultView.UpdateGeneralDataWithUI(this.handler.CurrentCalnResult);

      handler.RepeatBar.BxAddRepeat(false, RepeatTypes.Linearity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);


    }

    /// <summary>
    /// As Left counterpart of menuAddAsFound_Click.
    /// </summary>
    private void menuAddAsLeft_Click(object sender, EventArgs e)
    {
			if (this.handler.CurrentCalnResult != null)
				resultView.UpdateGeneralDataWithUI(this.handler.CurrentCalnResult);
      handler.RepeatBar.BxAddRepeat(true, RepeatTypes.Linearity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);
    }

    /// <summary>
    /// Deletes the repeat at the selected node's index, since node and repeat positions match; does
    /// nothing without a selection.
    /// </summary>
    private void menuDeleteRepeat_Click(object sender, EventArgs e)
    {
      if (treeResults.SelectedNode != null)
      {
      handler.RepeatBar.BxDeleteRepeat(treeResults.SelectedNode.Index, treeResults);
      }
    }

    /// <summary>
    /// Always deletes index 0. The loop ends only because each BxDeleteRepeat call removes that
    /// node from the tree.
    /// </summary>
    private void menuDeleteAll_Click(object sender, EventArgs e)
    {
      while (treeResults.Nodes.Count > 0)
      {
        handler.RepeatBar.BxDeleteRepeat(0, treeResults);
      }
    }
		
    private void treeResults_MouseDown(object sender, MouseEventArgs e)
    {
      // A right click selects the node under the mouse, so the context menu's Delete and Set
      // Repeat act on it.
      TreeNode node = treeResults.GetNodeAt(e.X, e.Y);
      if (node != null && e.Button == MouseButtons.Right)
      {
        this.treeResults.SelectedNode = node;
      }
    }

    /// <summary>
    /// Shared by the main menu and context menu Set Repeat entries; both have As Found at index 0
    /// and As Left at index 1. With no selected repeat the two choices are hidden; otherwise the
    /// current phase is checked. For a scale, switching is disabled when another repeat of the same
    /// type already has the target phase. For example, a selected AF linearity with an AL linearity
    /// present disables As Left.
    /// </summary>
    private void menuItemSetRepeat_Popup(object sender, EventArgs e)
    {
      if (sender is MenuItem)
      {
        if (((MenuItem)sender).MenuItems.Count >= 2)
        {

          if (this.handler.CurrentCalnResult != null)
          {
            if (!((MenuItem)sender).MenuItems[0].Visible || !((MenuItem)sender).MenuItems[1].Visible)
            {
              ((MenuItem)sender).MenuItems[0].Visible = true;
              ((MenuItem)sender).MenuItems[1].Visible = true;
            }
            if (this.handler.CurrentCalnResult.CalnPhase == CalnPhases.AsFound)
            {
              ((MenuItem)sender).MenuItems[0].Checked = true;
              ((MenuItem)sender).MenuItems[1].Checked = false;
            }
            else
            {
              ((MenuItem)sender).MenuItems[0].Checked = false;
              ((MenuItem)sender).MenuItems[1].Checked = true;
            }
          }
          else
          {
            ((MenuItem)sender).MenuItems[0].Visible = false;
            ((MenuItem)sender).MenuItems[1].Visible = false;
          }

          if (handler.RepeatBar.CalProcedure.InstruFunction.IsScale())
          {
            ((MenuItem)sender).MenuItems[0].Enabled = true;
            ((MenuItem)sender).MenuItems[1].Enabled = true;
            for (int i = 0; i < this.handler.RepeatBar.EventResult.Repeats.Count; i++)
            {
              CalnRepeatResult cr = this.handler.RepeatBar.EventResult.Repeats[i];
              if (handler.CurrentCalnResult.CalnPhase == CalnPhases.AsFound)
              {
                if (this.handler.CurrentCalnResult.RepeatType == RepeatTypes.Eccentricity && cr.RepeatType == RepeatTypes.Eccentricity && cr.CalnPhase == CalnPhases.AsLeft)
                  ((MenuItem)sender).MenuItems[1].Enabled = false;
                if (this.handler.CurrentCalnResult.RepeatType == RepeatTypes.Linearity && cr.RepeatType == RepeatTypes.Linearity && cr.CalnPhase == CalnPhases.AsLeft)
                  ((MenuItem)sender).MenuItems[1].Enabled = false;
                if (this.handler.CurrentCalnResult.RepeatType == RepeatTypes.Repeatability && cr.RepeatType == RepeatTypes.Repeatability && cr.CalnPhase == CalnPhases.AsLeft)
                  ((MenuItem)sender).MenuItems[1].Enabled = false;
              }
              else
              {
                if (this.handler.CurrentCalnResult.RepeatType == RepeatTypes.Eccentricity && cr.RepeatType == RepeatTypes.Eccentricity && cr.CalnPhase == CalnPhases.AsFound)
                  ((MenuItem)sender).MenuItems[0].Enabled = false;
                if (this.handler.CurrentCalnResult.RepeatType == RepeatTypes.Linearity && cr.RepeatType == RepeatTypes.Linearity && cr.CalnPhase == CalnPhases.AsFound)
                  ((MenuItem)sender).MenuItems[0].Enabled = false;
                if (this.handler.CurrentCalnResult.RepeatType == RepeatTypes.Repeatability && cr.RepeatType == RepeatTypes.Repeatability && cr.CalnPhase == CalnPhases.AsFound)
                  ((MenuItem)sender).MenuItems[0].Enabled = false;
              }


            }
          }
        }
      }
    }

    private void menuItemSetAsFound_Click(object sender, EventArgs e)
    {
      if (sender is MenuItem)
      {
        // With chronological validation the event result decides whether the phase change is
        // allowed; without it the change is always made. ResultChanged then passes the change on
        // through the handler.
        if (!_entrySettings.ChronologicalValidation || (_entrySettings.ChronologicalValidation && this.handler.RepeatBar.EventResult.CanRepeatBeChangedToAsFound(this.handler.CurrentCalnResult)))
        {
          handler.CurrentCalnResult.CalnPhase = CalnPhases.AsFound;
          handler.ResultChanged(this);
        }
        else
        {
          string text = LangMan.GetuniversalText("manenter_saving_asFound_after_asLeft_denied", "You are not allowed to save AsLeft repeats before AsFound repeats, please enter the calibration repeats in chronological order");
          string caption = LangMan.GetuniversalText("error_heading", "Error");
          MessageBox.Show(this, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Stop);
        }
      }
    }
    private void menuItemSetAsLeft_Click(object sender, EventArgs e)
    {
      if (sender is MenuItem)
      {
        // Mirrors the As Found case and shows the same As Found/As Left ordering message when
        // refused.
        if (!_entrySettings.ChronologicalValidation || (_entrySettings.ChronologicalValidation && this.handler.RepeatBar.EventResult.CanRepeatBeChangedToAsLeft(this.handler.CurrentCalnResult)))
        {
          handler.CurrentCalnResult.CalnPhase = CalnPhases.AsLeft;
          handler.ResultChanged(this);
        }
        else
        {
          string text = LangMan.GetuniversalText("manenter_saving_asFound_after_asLeft_denied", "You are not allowed to save AsLeft repeats before AsFound repeats, please enter the calibration repeats in chronological order");
          string caption = LangMan.GetuniversalText("error_heading", "Error");
          MessageBox.Show(this, text, caption, MessageBoxButtons.OK, MessageBoxIcon.Stop);
        }
      }
     
    }

    private void tabctrlInfo_SelectedIndexChanged(object sender, EventArgs e)
    {
      bool showAll = true;
			// Redraws the grid and graph for the selected repeat whenever the tab changes.
			this.resultView.UpdateGridAndGraphWithValues(this.handler.CurrentCalnResult, showAll);
    }

		// saves the event result
    private void mnuItemSave_Click(object sender, EventArgs e)
    {
      // Same save as the toolbar button, clearing the repeats after success.
      SaveRepeats(_entrySettings, true);
      
    }

    /// <summary>
    /// Adds an As Found eccentricity repeat after storing the view's general fields in the selected
    /// repeat.
    /// </summary>
    private void menuItemNewAsFoundEccentricity_Click(object sender, EventArgs e)
    {
			if (this.handler.CurrentCalnResult != null)
				this.resultView.UpdateGeneralDataWithUI(this.handler.CurrentCalnResult);

      handler.RepeatBar.BxAddRepeat(false, RepeatTypes.Eccentricity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);


    }
    /// <summary>
    /// Adds an As Found repeatability repeat the same way.
    /// </summary>
    private void menuItemNewAsFoundRepeatability_Click(object sender, EventArgs e)
    {
			if (this.handler.CurrentCalnResult != null)
				this.resultView.UpdateGeneralDataWithUI(this.handler.CurrentCalnResult);

      handler.RepeatBar.BxAddRepeat(false, RepeatTypes.Repeatability, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);


    }
    /// <summary>
    /// Adds an As Found minimum weight repeat the same way.
    /// </summary>
    private void menuItemNewAsFoundMinimumWeight_Click(object sender, EventArgs e)
    {
			if (this.handler.CurrentCalnResult != null)
				this.resultView.UpdateGeneralDataWithUI(this.handler.CurrentCalnResult);

      handler.RepeatBar.BxAddRepeat(false, RepeatTypes.MinimumWeight, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);


    }
    /// <summary>
    /// Adds an As Left eccentricity repeat the same way.
    /// </summary>
    private void menuItemNewAsLeftEccentricity_Click(object sender, EventArgs e)
    {
			if (this.handler.CurrentCalnResult != null)
				this.resultView.UpdateGeneralDataWithUI(this.handler.CurrentCalnResult);

      handler.RepeatBar.BxAddRepeat(true, RepeatTypes.Eccentricity, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);


    }
    /// <summary>
    /// Adds an As Left repeatability repeat the same way.
    /// </summary>
    private void menuItemNewAsLeftRepeatability_Click(object sender, EventArgs e)
    {
			if (this.handler.CurrentCalnResult != null)
				this.resultView.UpdateGeneralDataWithUI(this.handler.CurrentCalnResult);

      handler.RepeatBar.BxAddRepeat(true, RepeatTypes.Repeatability, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);


    }
    /// <summary>
    /// Adds an As Left minimum weight repeat the same way.
    /// </summary>
    private void menuItemNewAsLeftMinimumWeight_Click(object sender, EventArgs e)
    {
			if (this.handler.CurrentCalnResult != null)
				this.resultView.UpdateGeneralDataWithUI(this.handler.CurrentCalnResult);

      handler.RepeatBar.BxAddRepeat(true, RepeatTypes.MinimumWeight, treeResults, _entrySettings.DisplayInputAndOutput, _entrySettings);


    }
    #region FormLoad Event and Location Methods

    private void frmManEntry_Shown(object sender, EventArgs e)
    {
      // A null result means no layout was stored for this view type, and the designer sizes stay.
      this.ctlLocation = ControlLocation.Read(this.resultView.Name);
      if (this.ctlLocation != null)
      {
        this.SuspendLayout();
        this.ClientSize = new Size(this.ctlLocation.Width, this.ctlLocation.Height);
        this.treeResults.Width = ctlLocation.TreeSplitter;
        this.resultView.SetControlLocation(this.ctlLocation);
        this.WindowState = (FormWindowState)this.ctlLocation.State;
        this.ResumeLayout();
      }
    }

    #endregion
    #endregion

    #region Close Handler

    /// <summary>
    /// When the application itself is exiting, no prompt or check-in happens here. Otherwise
    /// unsaved entries lead to Yes/No/Cancel. Yes saves without clearing and cancels the close if
    /// the save fails. No checks in without saving. Cancel keeps the form open. With nothing
    /// unsaved, the function is just checked in. Any exception cancels the close, and the idle-time
    /// lock is released only when closing goes ahead.
    /// </summary>
    private void frmManEntry_FormClosing(object sender, FormClosingEventArgs e)
    {
      if (e.CloseReason != CloseReason.ApplicationExitCall)
      {
      try
      {
        if (this._state == States.ENTERING_RESULT && this.handler.DataChangedButNotSaved)
        {
          DialogResult response = MessageBox.Show(LangMan.GetDialogText("Save_calibration_before_closing", "Save calibration before closing?"), this.Text.ToString(), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
          if (response == DialogResult.Cancel)
          {
            e.Cancel = true;
          }
          else if (response == DialogResult.No)
          {
            this._instrumentServices.CheckInObject(this._currentFunc.FuncCode);
          }
          else if (response == DialogResult.Yes)
          {
            EventResult ev = this.resultView.GetEventResult();

            // Nothing to save: the function is checked in and the form closes.
            if (ev == null || ev.Repeats.Count < 1)
            {
              this._instrumentServices.CheckInObject(this._currentFunc.FuncCode);
            }
            else if (!this.SaveRepeats(_entrySettings, false))
            {
              e.Cancel = true;
            }
            else
            {
              this._instrumentServices.CheckInObject(this._currentFunc.FuncCode);
            }
          }
        }
        else
        {
          this._instrumentServices.CheckInObject(this._currentFunc.FuncCode);
        }

        if (!e.Cancel)
        {
          // Disposing here runs Dispose(true), which writes the window layout.
          base.Dispose();
        }
      }
      catch (Exception exc)
      {
        MessageBox.Show(this, exc.Message.ToString(), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
        e.Cancel = true;
      }
      }
      else
      {
        base.Dispose();
      }
      if (!e.Cancel)
      {
        this._keepUserLoggedInServices.IdleTimeCounterRelease();
      }
    }

    #endregion

    #region FormLoad Event and Location Methods

    /// <summary>
    /// Maps the number of eccentricity test points to a picture box: 3 gives PictureBox1, 4 gives
    /// PictureBox2, 5 gives PictureBox3, 8 gives PictureBox4 and 10 gives PictureBox5. Any other
    /// count gives null.
    /// </summary>
    private PictureBox GetEccImage(int NumberOfTestPoints)
    {
      PictureBox result;
      if (NumberOfTestPoints == 3)
      {
        result = this.PictureBox1;
      }
      else if (NumberOfTestPoints == 4)
      {
        result = this.PictureBox2;
      }
      else if (NumberOfTestPoints == 5)
      {
        result = this.PictureBox3;
      }
      else if (NumberOfTestPoints == 8)
      {
        result = this.PictureBox4;
      }
      else if (NumberOfTestPoints == 10)
      {
        result = this.PictureBox5;
      }
      else
      {
        result = null;
      }
      return result;
    }

    #endregion

    /// <summary>
    /// True as soon as any repeat has a skipped point. The same test runs for switch, scale and
    /// transmitter functions, and a check list always gives false.
    /// </summary>
    private bool HasAnyRepeatSkippedPoint(EventResult eventResult)
    {
      if (eventResult.InstruFunction.IsSwitch())
      {
        foreach (CalnRepeatResult cr in eventResult.Repeats)
        {
          if (cr.ResultPoints.IsAnyOfPointsSkipped())
          {
            return true;
          }
        }
      }
      else if (eventResult.InstruFunction.IsScale())
      {
        foreach (CalnRepeatResult cr in eventResult.Repeats)
        {
          if (cr.ResultPoints.IsAnyOfPointsSkipped())
          {
            return true;
          }
        }
      }
      else if (!eventResult.InstruFunction.IsCheckList())
      {
        foreach (CalnRepeatResult cr in eventResult.Repeats)
        {
          if (cr.ResultPoints.IsAnyOfPointsSkipped())
          {
            return true;
          }
        }
      }
      return false;
    }

    /// <summary>
    /// Casts each point to the function's point type. Returns true on the first skipped point whose
    /// remark is null, empty or whitespace.
    /// </summary>
    private bool IsAnySkippedPointWithoutNote(EventResult eventResult)
    {
      if (eventResult.InstruFunction.IsSwitch())
      {
        foreach (CalnRepeatResult cr in eventResult.Repeats)
        {
          foreach (ResultPointSwitch rp in cr.ResultPoints)
          {
            if (rp.IsSkipped && string.IsNullOrWhiteSpace(rp.Remark))
            {
              return true;
            }
          }
        }
      }
      else if (eventResult.InstruFunction.IsScale())
      {
        foreach (CalnRepeatResult cr in eventResult.Repeats)
        {
          foreach (ResultPointScale rp in cr.ResultPoints)
          {
            if (rp.IsSkipped && string.IsNullOrWhiteSpace(rp.Remark))
            {
              return true;
            }
          }
        }
      }
      else if (!eventResult.InstruFunction.IsCheckList())
      {
        foreach (CalnRepeatResult cr in eventResult.Repeats)
        {
          foreach (ResultPointXmtr rp in cr.ResultPoints)
          {
            if (rp.IsSkipped && string.IsNullOrWhiteSpace(rp.Remark))
            {
              return true;
            }
          }
        }
      }
      return false;
    }

		/// <summary>
		/// True on the first empty point of any repeat; check list functions always give false.
		/// </summary>
		private bool IsEmptyPoints(EventResult eventResult)
		{
			if (eventResult.InstruFunction.IsSwitch())
			{
				foreach (CalnRepeatResult cr in eventResult.Repeats)
				{
					foreach (ResultPointSwitch rp in cr.ResultPoints)
					{
						if (rp.IsEmpty)
						{
							return true;
						}
					}
				}
			}
			else if (eventResult.InstruFunction.IsScale())
			{
				foreach (CalnRepeatResult cr in eventResult.Repeats)
				{
					foreach (ResultPointScale rp in cr.ResultPoints)
					{
						if (rp.IsEmpty)
						{
							return true;
						}
					}
				}
			}
			else if (!eventResult.InstruFunction.IsCheckList())
			{
				foreach (CalnRepeatResult cr in eventResult.Repeats)
				{
					foreach (ResultPointXmtr rp in cr.ResultPoints)
					{
						if (rp.IsEmpty)
						{
							return true;
						}
					}
				}
			}
			return false;
		}
		/// <summary>
		/// Tells whether a stored repeat has no usable values, so the constructor skips it when
		/// prefilling. A repeat with no points, or a procedure of another kind, counts as empty.
		/// </summary>
		private bool allPointsEmpty (CalnProcedure cp, CalnRepeatResult crpl)
		{
			if (cp is CalnProcedureSwitch)
			{
				return AllSwitchRepeatPointsEmpty(crpl);
			}
			else if (cp is CalnProcedureXmtr)
			{
				return AllXmtrRepeatPointsEmpty(crpl);
			}
			else if (cp is CalnProcedureScale)
			{
				return AllScaleRepeatPointsEmpty(crpl);
			}
			return true;
		}
		private bool AllXmtrRepeatPointsEmpty(CalnRepeatResult crpl)
		{
			foreach(ResultPointXmtr rp in crpl.ResultPoints)
			{
				if (!rp.IsEmpty)
				{ return false;}
			}
			return true;
		}
		private bool AllSwitchRepeatPointsEmpty(CalnRepeatResult crpl)
		{
			foreach (ResultPointSwitch rp in crpl.ResultPoints)
			{
				if (!rp.IsEmpty)
				{ return false; }
			}
			return true;
		}
		private bool AllScaleRepeatPointsEmpty(CalnRepeatResult crpl)
		{
			foreach (ResultPointScale rp in crpl.ResultPoints)
			{
				if (!rp.IsEmpty)
				{ return false; }
			}
			return true;
		}
    /// <summary>
    /// Returns true as soon as one repeat has no valid point, including a repeat with no points.
    /// Otherwise it returns false if a valid point was seen, and true when there are no repeats or
    /// the function is a check list. For example, repeats [valid, skipped] and [skipped, skipped]
    /// give true from the second repeat.
    /// </summary>
    private bool AreAllPointsSkipped(EventResult eventResult)
    {
      bool valueToReturn = true;
      if (eventResult.InstruFunction.IsSwitch())
      {
        foreach (CalnRepeatResult cr in eventResult.Repeats)
        {
          bool allSkipped = true;
          foreach (ResultPointSwitch rp in cr.ResultPoints)
          {
            if (rp.IsValid)
            {
              allSkipped = false;
              valueToReturn = false;
              break;
            }
          }
          if (allSkipped)
          {
            return true;
          }
        }
      }
      else if (eventResult.InstruFunction.IsScale())
      {
        foreach (CalnRepeatResult cr in eventResult.Repeats)
        {
          bool allSkipped = true;
          foreach (ResultPointScale rp in cr.ResultPoints)
          {
            if (rp.IsValid)
            {
              allSkipped = false;
              valueToReturn = false;
              break;
            }
          }
          if (allSkipped)
          {
            return true;
          }
        }
      }
      else if (!eventResult.InstruFunction.IsCheckList())
      {
        foreach (CalnRepeatResult cr in eventResult.Repeats)
        {
          bool allSkipped = true;
          foreach (ResultPointXmtr rp in cr.ResultPoints)
          {
            if (rp.IsValid)
            {
              allSkipped = false;
              valueToReturn = false;
              break;
            }
          }
          if (allSkipped)
          {
            return true;
          }
        }
      }
      return valueToReturn;
    }


	}
}
