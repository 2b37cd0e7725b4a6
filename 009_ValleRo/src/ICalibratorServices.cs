using System;
using System.Collections;
using System.Collections.Generic;
using ValtaRa;
using Constants = ValtaRa.Constants;

namespace ValleRo
{
	/// <summary>
	/// interface for calibrator objects. Supports service methods that are needed in GUI.
	/// </summary>
    public interface ICalibratorServices
	{
		
		// methods to get calibrators
        CalibratorList GetCalibratorsList(Constants.CalibratorSortOrder calibratorSortOrder);

		/// <param name="getOnlyCalibrators">selects calibrators or generators or both</param>
        CalibratorList GetCalibratorsList(bool getOnlyCalibrators, Constants.CalibratorSortOrder calibratorSortOrder);

		/// <param name="getOnlyCalibrators">selects calibrators or generators or both</param>
		/// <param name="getWeightSets">flag specifying whether or not weight sets are needed</param>
        CalibratorList GetCalibratorsList(bool getOnlyCalibrators, bool getWeightSets, Constants.CalibratorSortOrder calibratorSortOrder);

        /// <param name="getOnlyCalibrators">selects calibrators or generators or both</param>
        /// <param name="getWeightSets">flag specifying whether or not weight sets are needed</param>
        /// <param name="getSpecs">Specs of the calibrator</param>
        CalibratorList GetCalibratorsList(bool getOnlyCalibrators, bool getWeightSets, bool getSpecs, Constants.CalibratorSortOrder calibratorSortOrder = Constants.CalibratorSortOrder.MODEL);

		/// <param name="getOnlyCalibrators">selects calibrators or generators or both</param>
		/// <param name="getWeightSets">flag specifying whether or not weight sets are needed</param>
        /// <param name="getSpecs">Specs of the calibrator</param>
        /// <param name="bDBConversion">Method called by database convertor, not to be used outside it.</param>
        CalibratorList GetCalibratorsList(bool getOnlyCalibrators, bool getWeightSets, bool getSpecs, bool bDBConversion, Constants.CalibratorSortOrder calibratorSortOrder = Constants.CalibratorSortOrder.MODEL);

		/// <summary>
		/// Gets calibrator list with recommendation information for the specified procedure code
		/// </summary>
		/// <param name="procCode">procedure code of the calibrator need information for</param>
        CalibratorList GetRecommendedCalibratorsList(int procCode, Constants.CalibratorSortOrder calibratorSortOrder);

		/// <param name="getOnlyCalibrators">selects calibrators or generators or both</param>
		/// <param name="procCode">procedure code of the calibrator need information for</param>
        CalibratorList GetRecommendedCalibratorsList(bool getOnlyCalibrators, int procCode, Constants.CalibratorSortOrder calibratorSortOrder);

		/// <param name="getOnlyCalibrators">selects calibrators or generators or both</param>
		/// <param name="getWeightSets">flag specifying whether or not weight sets are needed</param>
        /// <param name="procCode">procedure code of the calibrator need information for</param>
        CalibratorList GetRecommendedCalibratorsList(bool getOnlyCalibrators, bool getWeightSets, int procCode, Constants.CalibratorSortOrder calibratorSortOrder = Constants.CalibratorSortOrder.MODEL);

        /// <param name="getOnlyCalibrators">selects calibrators or generators or both</param>
        /// <param name="getWeightSets">flag specifying whether or not weight sets are needed</param>
        /// <param name="getSpecs">Specs of the calibrator</param>
        /// <param name="procCode">procedure code of the calibrator need information for</param>
        CalibratorList GetRecommendedCalibratorsList(bool getOnlyCalibrators, bool getWeightSets, bool getSpecs, int procCode, Constants.CalibratorSortOrder calibratorSortOrder = Constants.CalibratorSortOrder.MODEL);

	
		// methods to process data
		System.Collections.ArrayList GetRecommendedCalibratorCodeList(int procCode);

        /// <summary>
        /// Returns object rather than int, so callers must cast the result and be ready for a
        /// non-int or null value.
        /// </summary>
        object GetCalCodeFromCalID(CalibratorID calibID);

		/// <summary>
		/// With the defaults, the call returns the specs of active calibrators as a non-Aldero
		/// object.
		/// </summary>
		Calibrator GetCalibratorsSpecs(CalibratorID calID,bool bBxCalibrator = false,bool bGetAlsoInactive = false);

		/// <returns>CalibratorID</returns>
		CalibratorID GetCalibratorIDByCalCode(int calCode);
		
		/// <summary>
		/// Typed as object for the same reason as GetCalCodeFromCalID; check the type before using
		/// it.
		/// </summary>
		object GetCalibratorCode(CalibratorID calID);
       
        object GetCalModuleCodeFromCalID(ModuleID modID);

		/// <summary>
		/// Get calModel Code from the Calibrator.CalibID
		/// </summary>
		/// <returns>calModelCode</returns>
		int GetCalModelCode(Calibrator calibId);

		/// <summary>
		/// Adds given calibrator to the database.
		/// </summary>
		/// <param name="calib">Calibrator to add to database</param>
        /// <param name="dicModules">module codes</param>
		void AddCalibratorToDatabase(Calibrator calib, Dictionary<string, int> dicModules = null);

		bool IsCalibratorActive(Calibrator calib);

	    bool IsCalibratorRecommended(Calibrator calib, int procCode);
	    
        /// <summary>
        /// Takes an existing list so that module entries can be added to it for the given
        /// calibrator.
        /// </summary>
        CalibratorList GetModuleList(Calibrator calib, CalibratorList calibratorList);
        
        /// <summary>
        /// The calibrator is looked up by manufacturer, model and serial number, not by code, and
        /// is compared with comparisionDate.
        /// </summary>
        bool IsCalibratorOverdue(DateTime comparisionDate, string manufacturer, string modelID, string serialNumber);
    }
}
