' Declares the state that the ReportServices component keeps across its partial class: display
' texts, report-kind switches, scaling values, an application settings reference, a status-text
' delegate and a large set of database command fields. It derives from Component and implements
' IReportServices, so these fields live on one instance and persist between calls on it. Every
' command field is declared WithEvents, so methods of the class can attach handlers to it with
' Handles clauses. The commands are of two declared types, TalbedexDbCommand and
' OleDb.OleDbCommand, and code using a field works through that field's own type.
Imports System.Data.SqlClient
Imports AldeNex.Aux
Imports SelsaRel
Imports AlbeTixCS
Imports ValleRo
Imports TalbedexCommonInterface

Imports TalbedexAppData

Imports CytaTor


''' -----------------------------------------------------------------------------
''' Project	: Boiler_Maintenance_V1_Application-Logic
''' Class	: ReportServices
''' 
''' -----------------------------------------------------------------------------
''' <summary>Report services. Central part of report creation (functions that are used by specific reports</summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements IReportServices

    ''' <summary>
    ''' The text fields start as Nothing, as any String field does, until a member of the class
    ''' assigns them.
    ''' </summary>
    Private _uiTextAsFound As String
    Private _uiTextAsLeft As String
    Private _uiTextAVG As String
    ''' <summary>
    ''' The flags start as False. Because they are instance fields, a value set while building one
    ''' report stays in place for the next call on the same instance unless it is reset.
    ''' </summary>
    Private _bSwitch As Boolean
    Private _bScale As Boolean
    Private _bCheckList As Boolean
    Private _bStandardCalibration As Boolean

    ''' <summary>
    ''' If left unset this is Nothing, which the VB &amp; operator treats like an empty string when
    ''' joining text.
    ''' </summary>
    Private _sPlantSeparator As String

    ''' <summary>
    ''' These values start at 0. Dividing a Double by a zero span gives Infinity or NaN rather than
    ''' raising an exception, so a span that was never assigned shows up as odd numbers rather than
    ''' an error.
    ''' </summary>
    Private _ShowAverage As Boolean
    Private _rangelow As Double
    Private _inputspan As Double
    Private _outputspan As Double

    ' AppSettings instance.
    Private _appSettings As AppSettings

#Region " Database Commands "

    ''' <summary>
    ''' Assigning a new object to a WithEvents field detaches Handles-bound handlers from the old
    ''' object and attaches them to the new one. Replacing a command here therefore keeps its event
    ''' wiring.
    ''' </summary>
    Private WithEvents cmdGetScalePointsByCode As TalbedexDbCommand
    Private WithEvents cmdSelResScaWeights As TalbedexDbCommand
    Private WithEvents cmdGetScaleWeightsByCode As TalbedexDbCommand
    ''' <summary>
    ''' This field is an OleDb.OleDbCommand, unlike its TalbedexDbCommand neighbours, so its
    ''' parameters and execution follow the OleDb provider's API.
    ''' </summary>
    Private WithEvents cmdGetScalePointCodes As OleDb.OleDbCommand
    Private WithEvents cmdGetScalePointsByRepeatCode As TalbedexDbCommand
    Private WithEvents cmdSelectScaleResult As TalbedexDbCommand
    Private WithEvents cmdSelectScaleGraphData As OleDb.OleDbCommand
    Private WithEvents cmdSelectRegularGraphData As OleDb.OleDbCommand
    Private WithEvents cmdSelResHisCalPoints As OleDb.OleDbCommand
    Private WithEvents cmdSelResCurPosFuncProcedurePoints As OleDb.OleDbCommand
    Private WithEvents cmdSelFuncCodeByEventCode As OleDb.OleDbCommand
    Private WithEvents cmdSelResCurDevFuncProcedurePoints As OleDb.OleDbCommand
    Private WithEvents cmdGetPosEventsForHistory As OleDb.OleDbCommand
    Private WithEvents cmdGetDevEventsForHistory As OleDb.OleDbCommand
    Private WithEvents cmdGetAllRepeatCodesByRepeatCode As OleDb.OleDbCommand
    ''' <summary>
    ''' These TalbedexDbCommand fields take their type from the CytaTor import.
    ''' </summary>
    Private WithEvents cmdGetEventClassFromFuncCode As TalbedexDbCommand
    Private WithEvents cmdGetExportLayoutSettings As OleDb.OleDbCommand
    Private WithEvents cmdGetAverageTestpointsByEventCode As OleDb.OleDbCommand
    Private WithEvents cmdGetAverageSwitchpointsByEventCode As OleDb.OleDbCommand
    Private WithEvents cmdSelResHisUserDefinedTrFuncPoints As OleDb.OleDbCommand
    Private WithEvents cmdGetUserDefinedTrFuncPointByCode As TalbedexDbCommand
    Private WithEvents cmdGetUserDefinedTrFuncPointCodes As OleDb.OleDbCommand
    Private WithEvents cmdGetCurUserDefinedTrFuncPoints As OleDb.OleDbCommand
    Private WithEvents cmdGetRecommendedCalibrators As TalbedexDbCommand
    Private WithEvents cmdGetRecommendedCalibratorsByUser As TalbedexDbCommand

    ''' <summary>
    ''' Like every other command field here, it holds Nothing until assigned, and running it before
    ''' then raises a NullReferenceException.
    ''' </summary>
    Private WithEvents cmdGetProcCodeByFuncCode As TalbedexDbCommand

    Private WithEvents cmdGetProcCodeForPosByRepeatCode As OleDb.OleDbCommand
    Private WithEvents cmdGetProcCodeForDevByRepeatCode As OleDb.OleDbCommand

    Private WithEvents cmdSelectInstrumentCodeByRepeatCode As TalbedexDbCommand
    Private WithEvents cmdGetUserCodeByID As TalbedexDbCommand

    ''' <summary>
    ''' The historical span command and the current span command are separate fields of the same
    ''' type. Changing one has no effect on the other.
    ''' </summary>
    Private WithEvents cmdSelHisFunctionSpanByRepeatCode As OleDb.OleDbCommand
    Private WithEvents cmdSelCurFunctionSpanByFuncCode As OleDb.OleDbCommand

    Private WithEvents cmdGetReportTextLink As OleDb.OleDbCommand

    ''' <summary>
    ''' The regular and switch reference commands are separate fields, so each can be set up and run
    ''' on its own.
    ''' </summary>
    Private WithEvents cmdGetRegularReferencesByCode As TalbedexDbCommand
    Private WithEvents cmdGetSwitchReferencesByCode As TalbedexDbCommand

    Private WithEvents cmdGetNominalCheckListItemsByFuncCode As TalbedexDbCommand
    Private WithEvents cmdGetNominalHistoryCheckListItemsByRepeatCode As TalbedexDbCommand
#End Region

#Region " Delegates "
    ''' <summary>
    ''' The delegate starts as Nothing. Invoking it before a target is assigned raises a
    ''' NullReferenceException.
    ''' </summary>
    Private _readingStatusText As GetReadingStatusTextDelegate

#End Region

#Region " Component Designer generated code "

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The Pos and Dev command groups mirror each other field for field. A change made to one group
    ''' is not carried over to its twin.
    ''' </summary>
    Private WithEvents cmdSelectPosPosition As TalbedexDbCommand
    Private WithEvents cmdSelectPosDevice As TalbedexDbCommand
    Private WithEvents cmdSelectPosFunction As TalbedexDbCommand
    Private WithEvents cmdSelectPosFuncEntity As TalbedexDbCommand
    Private WithEvents cmdSelectPosCalProcedure As TalbedexDbCommand
    Private WithEvents cmdSelectDevDevice As TalbedexDbCommand
    Private WithEvents cmdSelectDevPosition As TalbedexDbCommand
    Private WithEvents cmdSelectDevFunction As TalbedexDbCommand
    Private WithEvents cmdSelectDevFuncEntity As TalbedexDbCommand
    Private WithEvents cmdSelectDevCalProcedure As TalbedexDbCommand
    Private WithEvents cmdSelectPosDevJoints As OleDb.OleDbCommand
    Private WithEvents cmdSelectDevPosJoints As OleDb.OleDbCommand
    Private WithEvents cmdSelectPosFuncJoints As OleDb.OleDbCommand
    Private WithEvents cmdSelectDevFuncJoints As OleDb.OleDbCommand
    ''' <summary>
    ''' This run of fields mixes TalbedexDbCommand with one OleDb.OleDbCommand
    ''' (cmdSelResCurPosition), so code that treats the group uniformly must allow for both types.
    ''' </summary>
    Private WithEvents cmdSelResHisPosition As TalbedexDbCommand
    Private WithEvents cmdSelResHisEvent As TalbedexDbCommand
    Private WithEvents cmdSelResHisCalrepeat As TalbedexDbCommand
    Private WithEvents cmdSelResHisEntity As TalbedexDbCommand
    Private WithEvents cmdSelResHisFunction As TalbedexDbCommand
    Private WithEvents cmdSelResHisDevice As TalbedexDbCommand
    Private WithEvents cmdSelResHisProcedure As TalbedexDbCommand
    Private WithEvents cmdSelResHisRepeatEntity As TalbedexDbCommand
    Private WithEvents cmdSelResCurPosition As OleDb.OleDbCommand
    Private WithEvents cmdSelResCurDevice As TalbedexDbCommand
    Private WithEvents cmdSelResCurPosFunction As TalbedexDbCommand
    Private WithEvents cmdSelResCurPosFuncEntity As TalbedexDbCommand
    Private WithEvents cmdSelResCurDevFunction As TalbedexDbCommand
    Private WithEvents cmdSelResCurDevFuncEntity As TalbedexDbCommand
    Private WithEvents cmdSelResCurPosFuncProcedure As TalbedexDbCommand
    Private WithEvents cmdSelResCurDevFuncProcedure As TalbedexDbCommand
    Private WithEvents cmdSelectRegularResult As TalbedexDbCommand
    Private WithEvents cmdSelectSwitchResult As TalbedexDbCommand
    Private WithEvents cmdSelectCheckListResult As TalbedexDbCommand
    Private WithEvents cmdSelectExcludeVars As TalbedexDbCommand
    Private WithEvents cmdGetTestPoints As OleDb.OleDbCommand
    Private WithEvents cmdGetPosEvents As OleDb.OleDbCommand
    Private WithEvents cmdGetDevEvents As OleDb.OleDbCommand
    Private WithEvents cmdSelSignature As OleDb.OleDbCommand
    ''' <summary>
    ''' The plant-related commands are independent fields that share no state through this
    ''' declaration.
    ''' </summary>
    Private WithEvents cmdGetPathForPlant As TalbedexDbCommand
    Private WithEvents cmdGetPlantTag As TalbedexDbCommand
    Private WithEvents cmdGetPlantCode As TalbedexDbCommand

    Private WithEvents cmdGetDevPosPlantcode As TalbedexDbCommand

    Private WithEvents cmdGetPosPlantCode As TalbedexDbCommand

    Private WithEvents cmdSelResHisSignature As TalbedexDbCommand

    'Signatures
    Private WithEvents cmdSelectPosDevSign As TalbedexDbCommand
    ''' <summary>
    ''' The four signature command fields combine Pos and Dev prefixes with Device and Pos suffixes,
    ''' one field for each combination.
    ''' </summary>
    Private WithEvents cmdSelectDevDeviceSign As TalbedexDbCommand
    Private WithEvents cmdSelectPosPosSign As TalbedexDbCommand
    Private WithEvents cmdSelectDevPosSign As TalbedexDbCommand

    Private WithEvents cmdGetPosCurNominalPoints As TalbedexDbCommand
    Private WithEvents cmdGetDevCurNominalPoints As TalbedexDbCommand

    Private WithEvents cmdSelResHisNominalPoints As TalbedexDbCommand
    ''' <summary>
    ''' The input and output calibration commands, and the set and reset pair below, are declared as
    ''' separate fields, one per direction.
    ''' </summary>
    Private WithEvents cmdSelResRegInputCalib As TalbedexDbCommand
    Private WithEvents cmdSelResRegOutputCalib As TalbedexDbCommand

    Private WithEvents cmdSelResSwiSetCalib As TalbedexDbCommand
    Private WithEvents cmdSelResSwiResetCalib As TalbedexDbCommand

    Private WithEvents cmdGetEventClass As TalbedexDbCommand


    Private WithEvents cmdGetUserData As TalbedexDbCommand

    ''' <summary>
    ''' The last-event commands are separate from the history and plain event commands declared
    ''' elsewhere in the class.
    ''' </summary>
    Private WithEvents cmdGetLastPosEvents As OleDb.OleDbCommand
    Private WithEvents cmdGetLastDevEvents As OleDb.OleDbCommand

    Private WithEvents cmdGetPlantDescription As TalbedexDbCommand

    ''' <summary>
    ''' The code-list commands are OleDbCommand fields, while the matching ByCode fetch commands
    ''' further down are TalbedexDbCommand fields.
    ''' </summary>
    Private WithEvents cmdGetTestPointCodes As OleDb.OleDbCommand
    Private WithEvents cmdGetSwitchPointCodes As OleDb.OleDbCommand

    Private WithEvents cmdGetCheckListItemResultCodes As OleDb.OleDbCommand

    Private WithEvents cmdGetTestPointsByCode As TalbedexDbCommand
    Private WithEvents cmdGetSwitchPointsByCode As TalbedexDbCommand
    Private WithEvents cmdGetCheckListItemsByCode As TalbedexDbCommand

    ''' <summary>
    ''' The ByRepeatCode fetch commands are distinct fields from the ByCode ones above, though both
    ''' are TalbedexDbCommand.
    ''' </summary>
    Private WithEvents cmdGetTestPointsByRepeatCode As TalbedexDbCommand
    Private WithEvents cmdGetSwitchPointsByRepeatCode As TalbedexDbCommand

    Private WithEvents cmdSelectJointByPosFuncCode As OleDb.OleDbCommand
    Private WithEvents cmdSelectJointByDevFuncCode As OleDb.OleDbCommand

    Private WithEvents cmdSelectDevByFuncCode As OleDb.OleDbCommand
    Private WithEvents cmdSelectPosByFuncCode As OleDb.OleDbCommand

    ''' <summary>
    ''' Each command in this block has a twin whose name ends in Oracle. The twins are separate
    ''' fields, so configuring one leaves the other unchanged.
    ''' </summary>
    Private WithEvents cmdSelResAverage As TalbedexDbCommand
    Private WithEvents cmdSelResAverageOracle As TalbedexDbCommand
    Private WithEvents cmdSelectAverageSwitchResult As TalbedexDbCommand
    Private WithEvents cmdSelectAverageSwitchResultOracle As TalbedexDbCommand
    Private WithEvents cmdSelectAverageRegularResult As TalbedexDbCommand
    Private WithEvents cmdSelectAverageRegularResultOracle As TalbedexDbCommand

    ''' <summary>
    ''' The repeat and average point-code commands are OleDbCommand fields, while the two ByCode
    ''' commands that follow are TalbedexDbCommand.
    ''' </summary>
    Private WithEvents cmdGetRepeatsByEventCode As OleDb.OleDbCommand
    Private WithEvents cmdGetAverageTestPointCodes As OleDb.OleDbCommand
    Private WithEvents cmdGetAverageSwitchPointsCodes As OleDb.OleDbCommand
    Private WithEvents cmdGetAverageTestPointsByCode As TalbedexDbCommand
    Private WithEvents cmdGetAverageSwitchPointsByCode As TalbedexDbCommand

    ''' <summary>
    ''' These two fields are written with full namespace qualification. Because of the CytaTor
    ''' import, CytaTor.TalbedexDbCommand names the same type as the shorter form used elsewhere.
    ''' </summary>
    Private WithEvents cmdGetNominalTestPointCodes As System.Data.OleDb.OleDbCommand
    Private WithEvents cmdGetNominalTestPointsByCode As CytaTor.TalbedexDbCommand

#End Region

End Class
