' Declares one part of a partial component that groups result-related database state: references
' to several other DbIO classes, two Boolean options, a calibrator list, many OleDb commands, an
' OLE DB connection and a data-changed event. Inheriting Component lets instances be sited in a
' designer and added to a container.
#Region " Imports "

Imports System.Data.OleDb

#End Region

Partial Public Class DbIOResult
  Inherits System.ComponentModel.Component

  ''' <summary>
  ''' Collaborating DbIO objects, each of its own type; like all reference fields they hold Nothing
  ''' until assigned.
  ''' </summary>
  Private _dbioInstrument As DbIOInstrument
  Private _dbIOCalProcedure As DbIOCalProcedure
  Private _dbIOCalibrator As DbIOCalibrator
  Private _dbIOPosition As DbIOPosition
  Private _dbIODevice As DbIODevice
  Private _objectTagDelegate As ObjectTagDelegate
  Private _certGenOption As Boolean
  Private _calRefOption As Boolean
  Private _calibratorList As ValtaRa.CalibratorList

  ''' <summary>
  ''' WithEvents lets handlers attach to these commands with Handles clauses; Protected exposes them
  ''' to derived classes, while the checklist commands below are Friend and reachable across the
  ''' assembly.
  ''' </summary>
  Protected WithEvents cmdSelectNewScalePointCode As OleDbCommand
  Protected WithEvents cmdGetScaleWeights As OleDbCommand
  Protected WithEvents cmdSelectOrigScaleFunc As OleDbCommand
  Protected WithEvents cmdInsertScaleFuncHistory As OleDbCommand
  Protected WithEvents cmdGetScalePointCodes As OleDbCommand
  Protected WithEvents cmdUpdateScalePoint As OleDbCommand
  Protected WithEvents cmdInsertUserDefinedTrFuncPointHistory As OleDbCommand
  Protected WithEvents cmdGetTransferTable As OleDbCommand
  Protected WithEvents cmdSelectNewSwitchPointCode As OleDbCommand
  Protected WithEvents cmdSelectNewRegularPointCode As OleDbCommand
  Protected WithEvents cmdGetSwitchReferences As OleDbCommand
  Protected WithEvents cmdGetRegularReferences As OleDbCommand

  Protected WithEvents cmdGetEventResultsByPosFunc As OleDbCommand
  Protected WithEvents cmdGetEventResultsByDevFunc As OleDbCommand
  Protected WithEvents cmdSelectRepeatHistory As OleDbCommand
  Protected WithEvents cmdSelectSwitchResultPoint As OleDbCommand
  Protected WithEvents cmdSelectRegularResultPoint As OleDbCommand
  Protected WithEvents cmdUpdatePointModuleUncertainty As OleDbCommand
  Protected WithEvents cmdUpdateSwitchModuleUncertainty As OleDbCommand
  Friend WithEvents cmdInsertCheckListGroupResult As OleDbCommand
  Friend WithEvents cmdInsertCheckListItemResult As OleDbCommand
  Friend WithEvents cmdSelectLastCheckListGroupResultCode As OleDbCommand
  Friend WithEvents cmdInsertCheckListGroupHistory As OleDbCommand
  Friend WithEvents cmdInsertCheckListItemHistory As OleDbCommand
  Friend WithEvents cmdSelectLastCheckListGroupHistoryCode As OleDbCommand

  Private _getMobileSecurityPlus As GetMobileSecurityPlusDelegate

  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets handlers for connection events such as StateChange attach with Handles.
  ''' </summary>
  Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection

  ''' <summary>
  ''' RaiseEvent on this event does nothing when no handler is attached.
  ''' </summary>
  Public Event OnDataChangedEvent As OnDataChangedEventDelegate

End Class
