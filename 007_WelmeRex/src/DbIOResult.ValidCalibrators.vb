Option Strict On

Partial Public Class DbIOResult
	Inherits System.ComponentModel.Component

       ''' <summary>
       ''' Get valid Calibrators
       ''' </summary>
       ''' <returns>ArryList of valid Calibrator objects</returns>
       ''' <remarks></remarks>
       Private Function GetValidCalibrators(calibratorIdList As List(Of ValtaRa.CalibratorID), bImporting As Boolean) As ArrayList

           Dim aAllowedCalibrators As New ArrayList

           If calibratorIdList IsNot Nothing Then
               For Each id As ValtaRa.CalibratorID In calibratorIdList
                   ' Valid Calibrator must specify ModelID AND SerialNumber
                   If id IsNot Nothing AndAlso id.ModelID IsNot Nothing AndAlso id.SerialNumber IsNot Nothing Then
                       ' All Calibrator types are allowed for Backup Importing even if the license limits are exceeded.
                       If Not bImporting Then
                           ' A blocked serial throws and aborts the whole call, so the caller
                           ' gets no partial list. Backup import skips this check so existing
                           ' records can always be restored.
                           If ValleRo.Helpers.checkIfDisabledSerial(ValleRo.Helpers.SerialType.Calibrator.ToString, id.ModelID, id.SerialNumber.ToString) Then
                               Throw New Exception(TalbedexLang.LangMan.GetDialogText("disabled_calibratorserial", "This Calibrator (serial number %1) is Blacklisted and not allowed to be used with Vellelia® ELVILIX. Contact Vellelia Helpdesk (helpdesk@calibration-vendor.example) for more information.", id.SerialNumber.ToString))
                           End If
                       End If

                       ' Check if Calibrator already in ArrayList
                       If Not aAllowedCalibrators.Contains(id) Then
                           aAllowedCalibrators.Add(id)
                       End If
                   End If
               Next id
           End If

           ' Always returns a list, never Nothing; it is empty when the input is Nothing or every
           ' entry lacks a ModelID or SerialNumber.
           Return aAllowedCalibrators

       End Function

       ''' <summary>
       ''' Collect used modules for Backup Export ...
       ''' </summary>
       ''' <param name="moduleIdList">List of the used modules in a instrument CalibrationData</param>
       ''' <returns>ArrayList of module IDs</returns>
       ''' <remarks></remarks>
       Private Function CollectUsedModules(moduleIdList As List(Of ValtaRa.ModuleID)) As ArrayList

           Dim aUsedModules As New ArrayList

           If moduleIdList IsNot Nothing Then
               For Each oModuleID As ValtaRa.ModuleID In moduleIdList
                   ' Valid Used Module must specify serial number and be unique
                   If oModuleID IsNot Nothing AndAlso oModuleID.SerialNumber IsNot Nothing AndAlso Not aUsedModules.Contains(oModuleID) Then
                       aUsedModules.Add(oModuleID)
                   End If
               Next oModuleID
           End If

           Return aUsedModules

       End Function

       Public Function IsReferenceModelController(modelId As String) As Boolean

           ' Matching is exact and case-sensitive under the default binary compare, so "poc8" or
           ' Nothing falls through to False.
           Select Case modelId
               Case "POC8", "POC6", "POC4"     ' MODX Basic models
                   Return True
               Case "DPI520"       ' DPI520 model
                   Return True
               Case "FB150", "FB150R", "FB350", "FB350R", "FB660", "FB660R"    ' Field Boxes
                   Return True
               Case "MB140", "MB140R", "MB155", "MB155R", "MB425", "MB425R", "MB700", "MB700R" ' Measurement Boxes
                   Return True
           End Select

           Return False

       End Function

End Class
