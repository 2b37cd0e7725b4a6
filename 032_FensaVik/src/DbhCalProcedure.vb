' Reads, writes and deletes calibration procedure data through OleDb, mostly with prepared
' commands built in InitializeComponent and partly with SQL text put together at call time. Each
' prepared command is rebound to the connection and transaction of DataConnection, or of a passed
' IDataConnection, just before it runs, so all work joins whatever transaction the caller has
' open. DeleteProcedure writes an audit entry and then removes dependent rows before the
' CALPROCEDURE row, and SaveRecommendedCalibrators either replaces or merges the recommended
' calibrator rows. SetErrorLimitsToProcedure collects scale data through the Get readers, computes
' ten range, limit and resolution slots, and writes them through UpdateScaleErrorLimits only when
' limits or ranges differ from the stored ones, optionally auditing each changed field.
' IsTransferFunctionValid checks the stored user-defined points of a function against its input
' and output spans.
Imports System.Text
Imports System.ComponentModel
Imports System.Math
Imports ValleRo.AuditTrail
Imports ValtaRa.Constants
Imports ValleRo.BxConst
Imports ValleRo.RenleRo
Imports TalbedexAppData = ValtaRa
Imports ValleRo.BxData
Imports AldeNex
Imports ElreTix


''' <summary>
''' DataConnection comes from DbhBase. Every method that takes no IDataConnection argument reads it,
''' so it must be set before those methods run. The first constructor sets it; the other two do not.
''' </summary>
Public Class DbhCalProcedure
   Inherits DbhBase
#Region "Constructors"
   ''' <summary>
   ''' Calls the parameterless constructor first so that InitializeComponent has created every
   ''' command before the fields are assigned. The audit trail and UI text objects stored here are
   ''' needed by DeleteProcedure and by the audit branch of SetErrorLimitsToProcedure; the other
   ''' constructors leave both fields Nothing.
   ''' </summary>
   Public Sub New(ByVal dataConnection As ValleRo.IDataConnection, auditTrailLog As ValleRo.AuditTrail.IAuditTrailEmbedder, ByVal uiText As ValleRo.IUIText)
      Me.New()
      Me.DataConnection = dataConnection
      Me.auditTrailLog = auditTrailLog
      Me.uiText = uiText
   End Sub

   ''' <summary>
   ''' Designer path: builds the commands through the parameterless constructor and then registers
   ''' the instance in the container, which disposes it along with its other components.
   ''' DataConnection, auditTrailLog and uiText are not set here.
   ''' </summary>
   Public Sub New(ByVal Container As IContainer)
      MyClass.New()
      'Required for Windows.Forms Class Composition Designer support
      Container.Add(Me)
   End Sub


   ''' <summary>
   ''' Creates the command objects with their parameter lists. Until a method rebinds them, they
   ''' point at the designer connection field.
   ''' </summary>
   Public Sub New()
      MyBase.New()

      'This call is required by the Data Form Designer.
      InitializeComponent()
   End Sub

   'Component overrides dispose to clean up the component list.
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      ' Only the designer container is released here; the base class cleanup runs afterwards
      ' whether or not disposing is True.
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

#End Region

#Region " Class Member Declarations "
   ''' <summary>
   ''' Receives one record per deletion in DeleteProcedure and one per changed field in
   ''' SetErrorLimitsToProcedure when auditing is requested. Only the first constructor assigns it.
   ''' </summary>
   Private auditTrailLog As IAuditTrailEmbedder
   ''' <summary>
   ''' Prepared OleDb commands that use positional "?" placeholders. OleDb binds parameters by
   ''' position, so the order in each Parameters list must match the placeholder order in the SQL;
   ''' the names only serve lookups such as Parameters("CODE").
   ''' </summary>
   Protected WithEvents cmdGetAccuracyClassCode As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetErrorTypeCode As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetServiceError As System.Data.OleDb.OleDbCommand
   ''' <summary>
   ''' Its parameters are declared as ten reject limits, then ten ranges, then ten resolutions, then
   ''' CODE last. Because binding is positional, the SQL text held in resources must use the
   ''' placeholders in that same order. UpdateScaleErrorLimits fills the values by name.
   ''' </summary>
   Protected WithEvents cmdUpdateScaleErrorLimits As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdDeleteRecommendedCalibrators As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdInsertRecommendedCalibrators As System.Data.OleDb.OleDbCommand
   ''' <summary>
   ''' Returns rows with CALIBRATOR, SERNO and CALMODEL columns, which GetRecommendedCalibrators
   ''' formats. The ByUser variant adds PERSONCODE as its second positional parameter.
   ''' </summary>
   Protected WithEvents cmdGetRecommendedCalibrators As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetRecommendedCalibratorsByUser As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetRecommendedCalibratorCodesByUser As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetRecommendedCalibratorModelCodes As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdDeleteRecommendedCalibratorsByCode As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdDeleteRecommendedCalibratorModelsByCode As System.Data.OleDb.OleDbCommand
   ''' <summary>
   ''' Returns only CALIBRATORCODE. Rows that carry a model instead have it as DBNull, and the
   ''' readers skip those rows.
   ''' </summary>
   Protected WithEvents cmdGetRecommendedCalibratorCodes As System.Data.OleDb.OleDbCommand
   ''' <summary>
   ''' IsTransferFunctionValid appends or strips " DESC" on this command's text at run time. The
   ''' changed text persists on the instance between calls, so the sort order depends on the last
   ''' call until the next call adjusts it.
   ''' </summary>
   Protected WithEvents cmdGetUserDefinedPoints As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetCurrentScaleErrorResolutions As System.Data.OleDb.OleDbCommand
   ''' <summary>
   ''' Supplies the display labels for audit entries. Each lookup passes an English fallback text
   ''' alongside its key.
   ''' </summary>
   Private uiText As ValleRo.IUIText
#End Region

#Region " Component Designer generated code "
   ''' <summary>
   ''' Designer connection that the commands start with. Every method in this class assigns
   ''' Connection and Transaction from an IDataConnection before executing, so run-time work does
   ''' not go through this object.
   ''' </summary>
   Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
   Protected WithEvents cmdGetOuputEntityCategory As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetRecomCalHiPriority As System.Data.OleDb.OleDbCommand
   ''' <summary>
   ''' Returns POSCODE and DEVCODE of the FUNC row that owns the procedure. GetOwnerCode prefers
   ''' POSCODE when both are filled.
   ''' </summary>
   Protected WithEvents cmdGetOwner As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetAbsoluteErrorUnit As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetSpanUnit As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetSpanUnitDbCode As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetMethodDbCode As System.Data.OleDb.OleDbCommand
   ''' <summary>
   ''' Reads FUNC.TEMPLATE through the procedure's FUNCCODE. DeleteProcedure treats only a numeric 1
   ''' as a template.
   ''' </summary>
   Protected WithEvents cmdIsTemplate As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetInputEntityQuanity As System.Data.OleDb.OleDbCommand
   ''' <summary>
   ''' Uses a LEFT OUTER JOIN, so a procedure with no FUNCSCALE row still returns a row, with
   ''' SCALEDIVISION as DBNull. GetScaleIntervals turns that into 0.
   ''' </summary>
   Protected WithEvents cmdGetScaleIntervals As System.Data.OleDb.OleDbCommand
   ''' <summary>
   ''' Returns VERIFICATIONSCALEDIVISION1 to 4. Its D and range counterparts below follow the same
   ''' one-row, four-column pattern.
   ''' </summary>
   Protected WithEvents cmdGetEValues As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetDValues As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetScaleRanges As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetCurrentRejectIfScaleErrors As System.Data.OleDb.OleDbCommand
   Protected WithEvents cmdGetCurrentScaleErrorRanges As System.Data.OleDb.OleDbCommand

   'required by the component designer
   Private components As System.ComponentModel.IContainer

   '  NOTE: The following procedure is required by the Component Designer
   '  It can be modified using the Component Designer.  Do not modify it
   '  using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhCalProcedure))
      Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
      Me.cmdGetOuputEntityCategory = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetRecomCalHiPriority = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetOwner = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetAbsoluteErrorUnit = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetSpanUnit = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetSpanUnitDbCode = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetMethodDbCode = New System.Data.OleDb.OleDbCommand()
      Me.cmdIsTemplate = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetInputEntityQuanity = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetScaleIntervals = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetEValues = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetDValues = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetScaleRanges = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetAccuracyClassCode = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetErrorTypeCode = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetServiceError = New System.Data.OleDb.OleDbCommand()
      Me.cmdUpdateScaleErrorLimits = New System.Data.OleDb.OleDbCommand()
      Me.cmdDeleteRecommendedCalibrators = New System.Data.OleDb.OleDbCommand()
      Me.cmdInsertRecommendedCalibrators = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetRecommendedCalibrators = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetRecommendedCalibratorsByUser = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetRecommendedCalibratorCodesByUser = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetRecommendedCalibratorModelCodes = New System.Data.OleDb.OleDbCommand()
      Me.cmdDeleteRecommendedCalibratorsByCode = New System.Data.OleDb.OleDbCommand()
      Me.cmdDeleteRecommendedCalibratorModelsByCode = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetRecommendedCalibratorCodes = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetUserDefinedPoints = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetCurrentRejectIfScaleErrors = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetCurrentScaleErrorRanges = New System.Data.OleDb.OleDbCommand()
      Me.cmdGetCurrentScaleErrorResolutions = New System.Data.OleDb.OleDbCommand()
      '
      'OleDbConnection1
      '
      Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\CMXSQLEXPRESS12;Use" &
    "r ID=sa;Initial Catalog=ELVILIX_Demo_Database"
      '
      'cmdGetOuputEntityCategory
      '
      Me.cmdGetOuputEntityCategory.CommandText = resources.GetString("cmdGetOuputEntityCategory.CommandText")
      Me.cmdGetOuputEntityCategory.Connection = Me.OleDbConnection1
      Me.cmdGetOuputEntityCategory.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetOwner
      '
      Me.cmdGetOwner.CommandText = "SELECT FUNC.POSCODE, FUNC.DEVCODE FROM FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCO" &
    "DE = CALPROCEDURE.FUNCCODE WHERE (CALPROCEDURE.CODE = ?)"
      Me.cmdGetOwner.Connection = Me.OleDbConnection1
      Me.cmdGetOwner.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetAbsoluteErrorUnit
      '
      Me.cmdGetAbsoluteErrorUnit.CommandText = resources.GetString("cmdGetAbsoluteErrorUnit.CommandText")
      Me.cmdGetAbsoluteErrorUnit.Connection = Me.OleDbConnection1
      Me.cmdGetAbsoluteErrorUnit.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE")})
      '
      'cmdGetSpanUnit
      '
      Me.cmdGetSpanUnit.CommandText = resources.GetString("cmdGetSpanUnit.CommandText")
      Me.cmdGetSpanUnit.Connection = Me.OleDbConnection1
      Me.cmdGetSpanUnit.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE")})
      '
      'cmdGetSpanUnitDbCode
      '
      Me.cmdGetSpanUnitDbCode.CommandText = resources.GetString("cmdGetSpanUnitDbCode.CommandText")
      Me.cmdGetSpanUnitDbCode.Connection = Me.OleDbConnection1
      Me.cmdGetSpanUnitDbCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE")})
      '
      'cmdGetMethodDbCode
      '
      Me.cmdGetMethodDbCode.CommandText = resources.GetString("cmdGetMethodDbCode.CommandText")
      Me.cmdGetMethodDbCode.Connection = Me.OleDbConnection1
      Me.cmdGetMethodDbCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE")})
      '
      'cmdIsTemplate
      '
      Me.cmdIsTemplate.CommandText = "SELECT FUNC.TEMPLATE FROM FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROC" &
    "EDURE.FUNCCODE WHERE (CALPROCEDURE.CODE = ?)"
      Me.cmdIsTemplate.Connection = Me.OleDbConnection1
      Me.cmdIsTemplate.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetInputEntityQuanity
      '
      Me.cmdGetInputEntityQuanity.CommandText = resources.GetString("cmdGetInputEntityQuanity.CommandText")
      Me.cmdGetInputEntityQuanity.Connection = Me.OleDbConnection1
      Me.cmdGetInputEntityQuanity.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetScaleIntervals
      '
      Me.cmdGetScaleIntervals.CommandText = "SELECT FUNCSCALE.SCALEDIVISION FROM CALPROCEDURE LEFT OUTER JOIN FUNCSCALE ON CAL" &
    "PROCEDURE.FUNCCODE = FUNCSCALE.FUNCCODE WHERE (CALPROCEDURE.CODE = ?)"
      Me.cmdGetScaleIntervals.Connection = Me.OleDbConnection1
      Me.cmdGetScaleIntervals.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetEValues
      '
      Me.cmdGetEValues.CommandText = resources.GetString("cmdGetEValues.CommandText")
      Me.cmdGetEValues.Connection = Me.OleDbConnection1
      Me.cmdGetEValues.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetDValues
      '
      Me.cmdGetDValues.CommandText = resources.GetString("cmdGetDValues.CommandText")
      Me.cmdGetDValues.Connection = Me.OleDbConnection1
      Me.cmdGetDValues.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetScaleRanges
      '
      Me.cmdGetScaleRanges.CommandText = resources.GetString("cmdGetScaleRanges.CommandText")
      Me.cmdGetScaleRanges.Connection = Me.OleDbConnection1
      Me.cmdGetScaleRanges.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetAccuracyClassCode
      '
      Me.cmdGetAccuracyClassCode.CommandText = "SELECT SCALEACCURACYCLASSCODE FROM CALPROCEDURE WHERE (CODE = ?)"
      Me.cmdGetAccuracyClassCode.Connection = Me.OleDbConnection1
      Me.cmdGetAccuracyClassCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetErrorTypeCode
      '
      Me.cmdGetErrorTypeCode.CommandText = "SELECT ERRORTYPECODE FROM CALPROCEDURE WHERE (CODE = ?)"
      Me.cmdGetErrorTypeCode.Connection = Me.OleDbConnection1
      Me.cmdGetErrorTypeCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetServiceError
      '
      Me.cmdGetServiceError.CommandText = "SELECT SCALESERVICEERROR FROM CALPROCEDURE WHERE (CODE = ?)"
      Me.cmdGetServiceError.Connection = Me.OleDbConnection1
      Me.cmdGetServiceError.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdUpdateScaleErrorLimits
      '
      Me.cmdUpdateScaleErrorLimits.CommandText = resources.GetString("cmdUpdateScaleErrorLimits.CommandText")
      Me.cmdUpdateScaleErrorLimits.Connection = Me.OleDbConnection1
      Me.cmdUpdateScaleErrorLimits.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR1", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR1"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR2", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR2"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR3", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR3"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR4", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR4"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR5", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR5"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR6", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR6"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR7", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR7"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR8", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR8"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR9", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR9"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERROR10", System.Data.OleDb.OleDbType.[Double], 8, "SCALEREJECTIFERROR10"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE1", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE1"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE2", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE2"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE3", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE3"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE4", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE4"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE5", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE5"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE6", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE6"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE7", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE7"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE8", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE8"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE9", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE9"), New System.Data.OleDb.OleDbParameter("SCALEERRORRANGE10", System.Data.OleDb.OleDbType.[Double], 8, "SCALEERRORRANGE10"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION2", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION2"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION3", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION3"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION4", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION4"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION5", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION5"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION6", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION6"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION7", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION7"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION8", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION8"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION9", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION9"), New System.Data.OleDb.OleDbParameter("SCALEREJECTIFERRORRESOLUTION10", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEREJECTIFERRORRESOLUTION10"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
      '
      'cmdDeleteRecommendedCalibrators
      '
      Me.cmdDeleteRecommendedCalibrators.CommandText = "DELETE FROM RECOMMENDEDCALIBRATORS WHERE (PROCEDURECODE = ?)"
      Me.cmdDeleteRecommendedCalibrators.Connection = Me.OleDbConnection1
      Me.cmdDeleteRecommendedCalibrators.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROCEDURECODE", System.Data.DataRowVersion.Original, Nothing)})
      '
      'cmdInsertRecommendedCalibrators
      '
      Me.cmdInsertRecommendedCalibrators.CommandText = "INSERT INTO RECOMMENDEDCALIBRATORS (PROCEDURECODE, CALIBRATORCODE, CALIBRATORMODELC" &
    "ODE) VALUES (?,?,?)"
      Me.cmdInsertRecommendedCalibrators.Connection = Me.OleDbConnection1
      Me.cmdInsertRecommendedCalibrators.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROCEDURECODE"), New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"), New System.Data.OleDb.OleDbParameter("CALIBRATORMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORMODELCODE")})
      '
      'cmdGetRecommendedCalibrators
      '
      Me.cmdGetRecommendedCalibrators.CommandText = resources.GetString("cmdGetRecommendedCalibrators.CommandText")
      Me.cmdGetRecommendedCalibrators.Connection = Me.OleDbConnection1
      Me.cmdGetRecommendedCalibrators.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROCEDURECODE")})
      '
      'cmdGetRecommendedCalibratorsByUser
      '
      Me.cmdGetRecommendedCalibratorsByUser.CommandText = resources.GetString("cmdGetRecommendedCalibratorsByUser.CommandText")
      Me.cmdGetRecommendedCalibratorsByUser.Connection = Me.OleDbConnection1
      Me.cmdGetRecommendedCalibratorsByUser.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROCEDURECODE"), New System.Data.OleDb.OleDbParameter("PERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PERSONCODE")})
      '
      'cmdGetRecommendedCalibratorCodesByUser
      '
      Me.cmdGetRecommendedCalibratorCodesByUser.CommandText = resources.GetString("cmdGetRecommendedCalibratorCodesByUser.CommandText")
      Me.cmdGetRecommendedCalibratorCodesByUser.Connection = Me.OleDbConnection1
      Me.cmdGetRecommendedCalibratorCodesByUser.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROCEDURECODE"), New System.Data.OleDb.OleDbParameter("PERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PERSONCODE")})
      '
      'cmdGetRecommendedCalibratorModelCodes
      '
      Me.cmdGetRecommendedCalibratorModelCodes.CommandText = "SELECT CALIBRATORMODELCODE FROM RECOMMENDEDCALIBRATORS WHERE (PROCEDURECODE = ?)"
      Me.cmdGetRecommendedCalibratorModelCodes.Connection = Me.OleDbConnection1
      Me.cmdGetRecommendedCalibratorModelCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROCEDURECODE")})
      '
      'cmdDeleteRecommendedCalibratorsByCode
      '
      Me.cmdDeleteRecommendedCalibratorsByCode.CommandText = "DELETE FROM RECOMMENDEDCALIBRATORS WHERE (PROCEDURECODE = ?) AND (CALIBRATORCODE " &
    "= ?)"
      Me.cmdDeleteRecommendedCalibratorsByCode.Connection = Me.OleDbConnection1
      Me.cmdDeleteRecommendedCalibratorsByCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROCEDURECODE", System.Data.DataRowVersion.Original, Nothing),
                                                             New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing)})
      '
      'cmdDeleteRecommendedCalibratorModelsByCode
      '
      Me.cmdDeleteRecommendedCalibratorModelsByCode.CommandText = "DELETE FROM RECOMMENDEDCALIBRATORS WHERE (PROCEDURECODE = ?) AND (CALIBRATORMODEL" &
    "CODE = ?)"
      Me.cmdDeleteRecommendedCalibratorModelsByCode.Connection = Me.OleDbConnection1
      Me.cmdDeleteRecommendedCalibratorModelsByCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROCEDURECODE", System.Data.DataRowVersion.Original, Nothing),
                                                                             New System.Data.OleDb.OleDbParameter("CALIBRATORMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORMODELCODE", System.Data.DataRowVersion.Original, Nothing)})
      '
      'cmdGetRecommendedCalibratorCodes
      '
      Me.cmdGetRecommendedCalibratorCodes.CommandText = "SELECT CALIBRATORCODE FROM RECOMMENDEDCALIBRATORS WHERE (PROCEDURECODE = ?)"
      Me.cmdGetRecommendedCalibratorCodes.Connection = Me.OleDbConnection1
      Me.cmdGetRecommendedCalibratorCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROCEDURECODE")})
      '
      'cmdGetUserDefinedPoints
      '
      Me.cmdGetUserDefinedPoints.CommandText = resources.GetString("cmdGetUserDefinedPoints.CommandText")
      Me.cmdGetUserDefinedPoints.Connection = Me.OleDbConnection1
      Me.cmdGetUserDefinedPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
      '
      'cmdGetCurrentRejectIfScaleErrors
      '
      Me.cmdGetCurrentRejectIfScaleErrors.CommandText = resources.GetString("cmdGetCurrentRejectIfScaleErrors.CommandText")
      Me.cmdGetCurrentRejectIfScaleErrors.Connection = Me.OleDbConnection1
      Me.cmdGetCurrentRejectIfScaleErrors.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetCurrentScaleErrorRanges
      '
      Me.cmdGetCurrentScaleErrorRanges.CommandText = resources.GetString("cmdGetCurrentScaleErrorRanges.CommandText")
      Me.cmdGetCurrentScaleErrorRanges.Connection = Me.OleDbConnection1
      Me.cmdGetCurrentScaleErrorRanges.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
      '
      'cmdGetCurrentScaleErrorResolutions
      '
      Me.cmdGetCurrentScaleErrorResolutions.CommandText = resources.GetString("cmdGetCurrentScaleErrorResolutions.CommandText")
      Me.cmdGetCurrentScaleErrorResolutions.Connection = Me.OleDbConnection1
      Me.cmdGetCurrentScaleErrorResolutions.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})

   End Sub

#End Region

#Region " User Code "
   Private _userCode As Object = Nothing
   Public Property UserCode() As Object
      Get
         Return _userCode
      End Get
      Set(ByVal Value As Object)
         _userCode = Value
      End Set
   End Property

   ''' <summary>
   ''' Produces a boxed Integer, or Nothing when the column is DBNull or an OleDb error occurs. When
   ''' no row matches, ExecuteScalar gives Nothing rather than DBNull, and CInt(Nothing) yields 0,
   ''' so a missing procedure reads as 0 instead of Nothing. Callers must test for Nothing before
   ''' unboxing.
   ''' </summary>
   Public Function GetOuputEntityCategory(ByVal CalProcObj As CalProcedure) As Object
      cmdGetOuputEntityCategory.Connection = Me.DataConnection.DbConnection
      cmdGetOuputEntityCategory.Transaction = Me.DataConnection.DbTransaction
      Dim objOutCat As Object = Nothing
      Try
         cmdGetOuputEntityCategory.Parameters("CODE").Value = CalProcObj.DbCode
         objOutCat = cmdGetOuputEntityCategory.ExecuteScalar()
         ' DBNull is mapped to Nothing here so that callers see a single "no value" marker.
         If objOutCat Is System.DBNull.Value Then
            Return Nothing
         End If
         Return CInt(objOutCat)
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Return Nothing
      End Try
      Return objOutCat
   End Function

   ''' <summary>
   ''' Works the same way as GetOuputEntityCategory: DBNull or an OleDb error gives Nothing, a
   ''' missing row gives 0, and any other value is converted with CInt.
   ''' </summary>
   Public Function GetInputEntityQuantity(ByVal CalProcObj As CalProcedure) As Object
      cmdGetInputEntityQuanity.Connection = Me.DataConnection.DbConnection
      cmdGetInputEntityQuanity.Transaction = Me.DataConnection.DbTransaction
      Dim objInQty As Object = Nothing
      Try
         cmdGetInputEntityQuanity.Parameters("CODE").Value = CalProcObj.DbCode
         objInQty = cmdGetInputEntityQuanity.ExecuteScalar
         If objInQty Is System.DBNull.Value Then
            Return Nothing
         End If
         Return CInt(objInQty)
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Return Nothing
      End Try
      Return objInQty
   End Function

   ''' <summary>
   ''' Runs on the passed dataConnection and its transaction. The order is: template check, audit
   ''' entry, calibration points, checklist, recommended calibrators, pending work order links, the
   ''' procedure row, and finally document links. An OleDb failure at any step stops the remaining
   ''' steps and is rethrown wrapped. Steps already executed stay in the caller's transaction.
   ''' </summary>
   Public Sub DeleteProcedure(ByVal procObj As CalProcedure, ByVal dataConnection As IDataConnection)
      Dim cmdInsert As System.Data.IDbCommand = Nothing
      Dim sqlQuery As New System.Text.StringBuilder
      Try
         Dim bIsTemplate As Boolean = False
         cmdIsTemplate.Connection = dataConnection.DbConnection
         cmdIsTemplate.Transaction = dataConnection.DbTransaction
         cmdIsTemplate.Parameters("CODE").Value = procObj.DbCode
         Dim objIsTemplate As Object = cmdIsTemplate.ExecuteScalar
         ' The template flag decides only which label the audit entry carries. Nothing, DBNull,
         ' non-numeric values or any number other than 1 leave bIsTemplate False.
         If (objIsTemplate Is Nothing OrElse objIsTemplate Is System.DBNull.Value) = False And IsNumeric(objIsTemplate) AndAlso CInt(objIsTemplate) = 1 Then
            bIsTemplate = True   'by default is False
         End If
         If bIsTemplate = False Then
            ' The audit entry is written before any deletion because ObjectKeyFieldValue reads the
            ' CALPROCEDURE and FUNC rows to build the key text. Once the procedure row is gone, it
            ' would fall back to procObj.ToString.
            auditTrailLog.AddNewRecordToLog(Me.uiText.GetUniversalText("CALPROCEDURE", "Procedure"), Me.ObjectKeyFieldValue(procObj, dataConnection), "", ActionNotes.Deleted, "", "", "", "", "")
         Else
            auditTrailLog.AddNewRecordToLog(Me.uiText.GetUniversalText("PROCEDURE_Template", "Procedure Template"), Me.ObjectKeyFieldValue(procObj, dataConnection), "", ActionNotes.Deleted, "", "", "", "", "")
         End If

         ' Points are removed one repeat type at a time, and only these four types are covered.
         ' CALPOINT rows with any other REPEATTYPECODE for this procedure are not touched by this
         ' method.
         Me.DeleteCalPoint(procObj, RepeatTypes.Linearity, dataConnection)
         Me.DeleteCalPoint(procObj, RepeatTypes.Eccentricity, dataConnection)
         Me.DeleteCalPoint(procObj, RepeatTypes.Repeatability, dataConnection)
         Me.DeleteCalPoint(procObj, RepeatTypes.MinimumWeight, dataConnection)
         ' DeleteCheckList reads the item codes through Me.DataConnection but deletes through the
         ' passed dataConnection, so both should refer to the same open connection and
         ' transaction.
         Me.DeleteCheckList(procObj, dataConnection)
         'Delete recommended calibrators
         cmdInsert = New System.Data.OleDb.OleDbCommand("DELETE FROM RECOMMENDEDCALIBRATORS WHERE PROCEDURECODE = " & procObj.DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
         ' Rows that reference the procedure code are removed before the CALPROCEDURE row that
         ' they reference. The code value is placed straight into the SQL text.
         cmdInsert.ExecuteNonQuery()
         'Delete pending calibration procedure
         cmdInsert = New System.Data.OleDb.OleDbCommand("DELETE FROM WOPENDINGCALPROCEDURE WHERE CALPROCCODE = " & procObj.DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
         cmdInsert.ExecuteNonQuery()
         ' Finally delete the procedure
         cmdInsert = New System.Data.OleDb.OleDbCommand("DELETE FROM CALPROCEDURE WHERE CODE = " & procObj.DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
         ' Only after all dependent rows are gone is the procedure row itself deleted.
         cmdInsert.ExecuteNonQuery()

         If procObj IsNot Nothing Then
            ' Document links are removed last, keyed by the procedure code and the CALPROCEDURE
            ' parent type.
            DbhDocumentLink.DeleteAllDocumentsForParent(procObj.DbCode, ValtaRa.Constants.ParentTypes.CALPROCEDURE, dataConnection)
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL.Message)
         ' The message is written to the console, and the original exception travels inside the
         ' wrapper so callers can inspect it.
         Throw New ValleRo.BxInvalidOperationExeption(exSQL)
      Finally
         ' The Finally block disposes only the last command created. Each earlier command object
         ' is simply replaced by the next assignment.
         If cmdInsert Is Nothing = False Then
            cmdInsert.Dispose()
         End If
         cmdInsert = Nothing
         sqlQuery = Nothing
      End Try
   End Sub

   ''' <summary>
   ''' Builds a readable key for audit entries through a series of single-value lookups, in the form
   ''' position-or-device/function/procedure. For example, POSID "P-01", function name "Weigh" and
   ''' procedure name "Cal A" give "P-01/Weigh/Cal A". With no position or device but a procedure
   ''' name, it gives "Weigh/Cal A". Otherwise, or when any lookup throws, it returns
   ''' procobj.ToString.
   ''' </summary>
   Public Function ObjectKeyFieldValue(ByVal procobj As CalProcedure, ByVal dataConnection As IDataConnection) As String
      Try
         Dim sPos As String = Nothing
         Dim sProc As String = DbhGeneral.GetValueWhereX(procobj.DbCode, "NAME", "CALPROCEDURE", "CODE", dataConnection)
         ' Integer.Parse throws when FUNCCODE comes back empty or non-numeric. The Catch then
         ' returns procobj.ToString, so this method does not raise errors to its caller.
         Dim iFunCode As Integer = Integer.Parse(DbhGeneral.GetValueWhereX(procobj.DbCode, "FUNCCODE", "CALPROCEDURE", "CODE", dataConnection))
         Dim sFunc As String = DbhGeneral.GetValueWhereX(iFunCode, "NAME", "FUNC", "FUNCCODE", dataConnection)
         Dim sFunPosCode As String = DbhGeneral.GetValueWhereX(iFunCode, "POSCODE", "FUNC", "FUNCCODE", dataConnection)
         ' POSCODE wins over DEVCODE. The device ID is looked up only when the function has no
         ' position code.
         If sFunPosCode <> "" Then
            sPos = DbhGeneral.GetValueWhereX(CInt(sFunPosCode), "POSID", "POSITION", "POSCODE", dataConnection)
         Else
            Dim sFunDevCode As String = DbhGeneral.GetValueWhereX(iFunCode, "DEVCODE", "FUNC", "FUNCCODE", dataConnection)
            If sFunDevCode <> "" Then
               sPos = DbhGeneral.GetValueWhereX(CInt(sFunDevCode), "DEVID", "DEVICE", "DEVCODE", dataConnection)
            End If
         End If
         ' sPos stays Nothing when neither a position nor a device code is found, and the shorter
         ' function/procedure form is used instead.
         If sPos Is Nothing = False Then
            Return sPos & "/" & sFunc & "/" & sProc
         Else
            ' An empty procedure name skips the two-part form as well and falls through to
            ' procobj.ToString.
            If sProc.Length > 0 Then
               Return sFunc & "/" & sProc
            End If
         End If
         Return procobj.ToString
      Catch ex As Exception
         ' Any exception from the lookups, including parse and conversion errors, is swallowed
         ' here.
         Return procobj.ToString
      End Try
   End Function

   ''' <summary>
   ''' Returns the CALPOINT codes of one repeat type as strings, in ascending CODE order; the list
   ''' is empty when none exist. It uses Me.DataConnection, and exceptions propagate because there
   ''' is no Catch.
   ''' </summary>
   Public Function GetCalPointsCode(ByVal procObj As CalProcedure, ByVal repeatType As RepeatTypes) As ArrayList
      Dim cmdBuscar As System.Data.IDbCommand = New System.Data.OleDb.OleDbCommand("SELECT CODE FROM CALPOINT WHERE CALPROCCODE = " & CStr(procObj.DbCode) & " AND REPEATTYPECODE = " & CStr(repeatType) & " ORDER BY CODE", Me.DataConnection.DbConnection, Me.DataConnection.DbTransaction)
      ' SingleResult asks the provider for just the first result set, which is all this single
      ' SELECT produces.
      Dim recordReader As System.Data.IDataReader = cmdBuscar.ExecuteReader(CommandBehavior.SingleResult)
      Dim sCPCodes As New ArrayList
      While recordReader.Read
         sCPCodes.Add(recordReader("CODE").ToString)
      End While
      If recordReader Is Nothing = False Then
         recordReader.Close()
      End If
      If cmdBuscar Is Nothing = False Then
         cmdBuscar.Dispose()
      End If
      Return sCPCodes
   End Function

   ''' <summary>
   ''' Removes every calibration point of the given repeat type for the procedure. Zero matching
   ''' rows is not an error. OleDb failures are rethrown wrapped.
   ''' </summary>
   Public Sub DeleteCalPoint(ByVal calProcObj As CalProcedure, ByVal repeatType As RepeatTypes, ByVal dataConnection As IDataConnection)
      Dim cmdInsert As System.Data.IDbCommand = Nothing
      Dim sqlQuery As New System.Text.StringBuilder
      Try
         cmdInsert = New System.Data.OleDb.OleDbCommand("DELETE FROM CALPOINT WHERE CALPROCCODE = " & CStr(calProcObj.DbCode) & " AND REPEATTYPECODE = " & CStr(repeatType), dataConnection.DbConnection, dataConnection.DbTransaction)
         cmdInsert.ExecuteNonQuery()
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL.Message)
         Throw New ValleRo.BxInvalidOperationExeption(exSQL)
      Finally
         If cmdInsert Is Nothing = False Then
            cmdInsert.Dispose()
         End If
         cmdInsert = Nothing
         sqlQuery = Nothing
      End Try
   End Sub

   ''' <summary>
   ''' Deletes checklist items group by group and then all groups of the procedure. The items go
   ''' first so that no item row is left pointing at a removed group.
   ''' </summary>
   Public Sub DeleteCheckList(ByVal calProcObj As CalProcedure, ByVal dataConnection As IDataConnection)
      Dim cmdInsert As System.Data.IDbCommand = Nothing

      Dim alCheckItemCodes As ArrayList
      Try
         alCheckItemCodes = New ArrayList
         ' The list comes from an inner join with CHECKLISTITEM, so a group code appears once per
         ' item. For example, a group with three items gives three identical delete statements,
         ' and only the first of them removes rows.
         alCheckItemCodes = Me.GetCheckItemCodes(calProcObj)

         ' Groups without items never appear in this list. Those groups are still removed by the
         ' group delete that follows.
         For Each iCode As String In alCheckItemCodes

            cmdInsert = New System.Data.OleDb.OleDbCommand("DELETE FROM CHECKLISTITEM WHERE CHECKLISTGROUPCODE = " & iCode, dataConnection.DbConnection, dataConnection.DbTransaction)

            cmdInsert.ExecuteNonQuery()
         Next

         ' Removes every group whose PROCCODE is the procedure, whether or not it had items.
         cmdInsert = New System.Data.OleDb.OleDbCommand("DELETE FROM CHECKLISTGROUP WHERE PROCCODE = " & calProcObj.DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
         cmdInsert.ExecuteNonQuery()
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL.Message)
         Throw New ValleRo.BxInvalidOperationExeption(exSQL)
      Finally
         If cmdInsert Is Nothing = False Then
            cmdInsert.Dispose()
         End If
         cmdInsert = Nothing
      End Try
   End Sub

   ''' <summary>
   ''' Returns CHECKLISTGROUPCODE once for each item row in the procedure's groups, as strings.
   ''' Groups that have no items do not appear. It reads through Me.DataConnection.
   ''' </summary>
   Public Function GetCheckItemCodes(ByVal procObj As CalProcedure) As ArrayList
      Dim cmdBuscar As System.Data.IDbCommand = New System.Data.OleDb.OleDbCommand("SELECT CHECKLISTITEM.CHECKLISTGROUPCODE FROM CHECKLISTGROUP INNER JOIN CHECKLISTITEM ON CHECKLISTGROUP.CODE = CHECKLISTITEM.CHECKLISTGROUPCODE WHERE CHECKLISTGROUP.PROCCODE = " & CStr(procObj.DbCode), Me.DataConnection.DbConnection, Me.DataConnection.DbTransaction)
      Dim recordReader As System.Data.IDataReader = cmdBuscar.ExecuteReader(CommandBehavior.SingleResult)
      Dim sItemCodes As New ArrayList
      While recordReader.Read
         sItemCodes.Add(recordReader("CHECKLISTGROUPCODE").ToString)
      End While
      If recordReader Is Nothing = False Then
         recordReader.Close()
      End If
      If cmdBuscar Is Nothing = False Then
         cmdBuscar.Dispose()
      End If
      Return sItemCodes
   End Function

   ''' <summary>Obtains the owner (a position, device or adhoc instrument) of the received calibration procedure</summary>
   ''' <param name="dbCode">Code of the calibration procedure to examine</param>
   ''' <param name="signatureParent">An enumeration that identifies the kind of object that groups the calibration procedure</param>
   ''' <returns>Integer - Its default value is zero.</returns>
   ''' <remarks>For signatureParent, cast only 0, 1 or -1.</remarks>
   Public Function GetOwnerCode(ByVal dbCode As Integer, ByRef signatureParent As QSignatureTargets) As Integer
      ' Only the first row is read. POSCODE is preferred, DEVCODE is used when POSCODE is DBNull,
      ' and NONE with a code of 0 results when both are DBNull. When no row exists,
      ' signatureParent keeps whatever value the caller passed in and 0 is returned. Exceptions
      ' propagate; the Finally block closes the reader.
      Dim dataReader As System.Data.IDataReader = Nothing
      Dim alCheckItems As New ArrayList
      Dim ownerCode As Integer = 0
      Me.cmdGetOwner.Connection = Me.DataConnection.DbConnection
      Me.cmdGetOwner.Transaction = Me.DataConnection.DbTransaction
      Me.cmdGetOwner.Parameters("CODE").Value = dbCode
      Try
         dataReader = cmdGetOwner.ExecuteReader(System.Data.CommandBehavior.SingleResult)
         If dataReader.Read Then
            If IsDBNull(dataReader("POSCODE")) = False Then
               ownerCode = CInt(dataReader("POSCODE"))
               signatureParent = QSignatureTargets.POSCODE
            ElseIf IsDBNull(dataReader("DEVCODE")) = False Then
               ownerCode = CInt(dataReader("DEVCODE"))
               signatureParent = QSignatureTargets.DEVCODE
            Else
               signatureParent = ValleRo.BxConst.QSignatureTargets.NONE
            End If
         End If
      Finally
         If dataReader Is Nothing = False Then
            dataReader.Close()
         End If
      End Try
      Return ownerCode
   End Function

   ''' <summary>
   ''' Maps the reference side to an entity role: 1 or 3 become role 1, 2 becomes role 2, and
   ''' anything else queries with role 0. It returns the UNITNAME of the first row, or an empty
   ''' string when there is no row or an OleDb error occurs.
   ''' </summary>
   Public Function GetAbsoluteErrorUnit(ByVal referenceSideCode As Integer, ByVal calProcCode As Integer) As String
      Dim dataReader As System.Data.IDataReader = Nothing
      Dim sUnit As String = ""
      Dim iEntityRoleCode As Integer = 0
      If referenceSideCode = 1 Or referenceSideCode = 3 Then
         iEntityRoleCode = 1
      ElseIf referenceSideCode = 2 Then
         iEntityRoleCode = 2
      End If
      Me.cmdGetAbsoluteErrorUnit.Connection = Me.DataConnection.DbConnection
      Me.cmdGetAbsoluteErrorUnit.Transaction = Me.DataConnection.DbTransaction
      Try
         Me.cmdGetAbsoluteErrorUnit.Parameters("CODE").Value = calProcCode
         Me.cmdGetAbsoluteErrorUnit.Parameters("ENTITYROLECODE").Value = iEntityRoleCode
         dataReader = Me.cmdGetAbsoluteErrorUnit.ExecuteReader(System.Data.CommandBehavior.SingleResult)
         ' Only the first row is used, even if the query returns more.
         If dataReader.Read = True Then
            sUnit = dataReader("UNITNAME").ToString
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      Finally
         If dataReader Is Nothing = False Then
            dataReader.Close()
         End If
      End Try
      Return sUnit
   End Function

   ''' <summary>
   ''' Builds a comma-separated display text of the recommended calibrators. Supervisors see all
   ''' rows of the procedure; other users go through the per-user query. For example, rows (A, 12,
   ''' DBNull) and (DBNull, DBNull, M1) give "A - 12, M1". The result is empty when there are no
   ''' rows or an OleDb error occurs.
   ''' </summary>
   Public Function GetRecommendedCalibrators(ByVal calProcCode As Integer, ByVal User As User) As String
      Dim dataReader As IDataReader = Nothing
      Dim sCals As String = ""
      Dim sSeparator As String = ""

      Try
         ' Passing Nothing for User raises a NullReferenceException here. That exception is not an
         ' OleDbException, so it propagates past the Catch.
         If User.Supervisor Then
            Me.cmdGetRecommendedCalibrators.Connection = Me.DataConnection.DbConnection
            Me.cmdGetRecommendedCalibrators.Transaction = Me.DataConnection.DbTransaction
            Me.cmdGetRecommendedCalibrators.Parameters("PROCEDURECODE").Value = calProcCode
            dataReader = Me.cmdGetRecommendedCalibrators.ExecuteReader(System.Data.CommandBehavior.SingleResult)
         Else
            Me.cmdGetRecommendedCalibratorsByUser.Connection = Me.DataConnection.DbConnection
            Me.cmdGetRecommendedCalibratorsByUser.Transaction = Me.DataConnection.DbTransaction
            Me.cmdGetRecommendedCalibratorsByUser.Parameters("PROCEDURECODE").Value = calProcCode
            Me.cmdGetRecommendedCalibratorsByUser.Parameters("PERSONCODE").Value = User.DbCode
            dataReader = Me.cmdGetRecommendedCalibratorsByUser.ExecuteReader(System.Data.CommandBehavior.SingleResult)
         End If
         While dataReader.Read
            ' A row holds either a calibrator or a calibrator model. When CALMODEL is DBNull, the
            ' calibrator name and serial number are shown; otherwise only the model is shown.
            If dataReader("CALMODEL") Is System.DBNull.Value Then
               sCals &= sSeparator & dataReader("CALIBRATOR").ToString & " - " & dataReader("SERNO").ToString
            Else
               sCals &= sSeparator & dataReader("CALMODEL").ToString
            End If
            ' The separator is empty before the first entry and becomes ", " for every later one,
            ' so no leading comma appears.
            sSeparator = ", "
         End While
         Return sCals
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Return ""
      Finally
         If dataReader Is Nothing = False Then
            dataReader.Close()
         End If
      End Try
   End Function

   ''' <summary>
   ''' Collects the non-null CALIBRATORCODE values visible to the user as Integers. Rows that carry
   ''' only a model are skipped. The result is an empty list when nothing matches, and Nothing after
   ''' an OleDb error, so callers must handle both cases.
   ''' </summary>
   Public Function GetRecommendedCalibratorCodesByUser(ByVal calProcCode As Integer, ByVal User As User) As ArrayList
      Dim dataReader As IDataReader = Nothing
      Dim sCalCodes As New ArrayList
      Try
         Me.cmdGetRecommendedCalibratorCodesByUser.Connection = Me.DataConnection.DbConnection
         Me.cmdGetRecommendedCalibratorCodesByUser.Transaction = Me.DataConnection.DbTransaction
         Me.cmdGetRecommendedCalibratorCodesByUser.Parameters("PROCEDURECODE").Value = calProcCode
         Me.cmdGetRecommendedCalibratorCodesByUser.Parameters("PERSONCODE").Value = User.DbCode
         dataReader = Me.cmdGetRecommendedCalibratorCodesByUser.ExecuteReader(System.Data.CommandBehavior.SingleResult)
         While dataReader.Read
            ' DBNull codes belong to model-only rows, which SaveRecommendedCalibrators handles
            ' through the separate model lists.
            If dataReader("CALIBRATORCODE") Is System.DBNull.Value = False Then
               sCalCodes.Add(CInt(dataReader("CALIBRATORCODE")))
            End If
         End While
         Return sCalCodes
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Return Nothing
      Finally
         If dataReader Is Nothing = False Then
            dataReader.Close()
         End If
      End Try
   End Function

   ''' <summary>
   ''' Same as the per-user variant, but covers every row of the procedure, regardless of user.
   ''' </summary>
   Public Function GetRecommendedCalibratorCodes(ByVal calProcCode As Integer) As ArrayList
      Dim dataReader As IDataReader = Nothing
      Dim sCalCodes As New ArrayList
      Try
         Me.cmdGetRecommendedCalibratorCodes.Connection = Me.DataConnection.DbConnection
         Me.cmdGetRecommendedCalibratorCodes.Transaction = Me.DataConnection.DbTransaction
         Me.cmdGetRecommendedCalibratorCodes.Parameters("PROCEDURECODE").Value = calProcCode
         dataReader = Me.cmdGetRecommendedCalibratorCodes.ExecuteReader(System.Data.CommandBehavior.SingleResult)
         While dataReader.Read
            If dataReader("CALIBRATORCODE") Is System.DBNull.Value = False Then
               sCalCodes.Add(CInt(dataReader("CALIBRATORCODE")))
            End If
         End While
         Return sCalCodes
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Return Nothing
      Finally
         If dataReader Is Nothing = False Then
            dataReader.Close()
         End If
      End Try
   End Function

   ''' <summary>
   ''' Collects the non-null CALIBRATORMODELCODE values as Integers. This reader has no per-user
   ''' filter, so SaveRecommendedCalibrators compares model lists across all users.
   ''' </summary>
   Public Function GetRecommendedCalibratorModelCodes(ByVal calProcCode As Integer) As ArrayList
      Dim dataReader As IDataReader = Nothing
      Dim sCalModelCodes As New ArrayList
      Try
         Me.cmdGetRecommendedCalibratorModelCodes.Connection = Me.DataConnection.DbConnection
         Me.cmdGetRecommendedCalibratorModelCodes.Transaction = Me.DataConnection.DbTransaction
         Me.cmdGetRecommendedCalibratorModelCodes.Parameters("PROCEDURECODE").Value = calProcCode
         dataReader = Me.cmdGetRecommendedCalibratorModelCodes.ExecuteReader(System.Data.CommandBehavior.SingleResult)
         While dataReader.Read
            If dataReader("CALIBRATORMODELCODE") Is System.DBNull.Value = False Then
               sCalModelCodes.Add(CInt(dataReader("CALIBRATORMODELCODE")))
            End If
         End While
         Return sCalModelCodes
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Return Nothing
      Finally
         If dataReader Is Nothing = False Then
            dataReader.Close()
         End If
      End Try
   End Function

   ''' <summary>
   ''' Writes the recommended calibrators and models for a procedure. With no user or a supervisor,
   ''' all existing rows are deleted and every entry of both lists is inserted. For other users,
   ''' calibrators visible to that user and all models are merged: entries missing from the new
   ''' lists are deleted, and only new entries are inserted. Each inserted row carries either a
   ''' calibrator code or a model code, with the other column set to DBNull.
   ''' </summary>
   Public Sub SaveRecommendedCalibrators(ByVal alAfterCal As ArrayList, ByVal alAfterCalModel As ArrayList, ByVal calProcCode As Integer, ByVal User As ValleRo.RenleRo.User)
      Try
         ' Or evaluates both sides, but the AndAlso inside the parentheses keeps User.Supervisor
         ' from being read when User is Nothing.
         If User Is Nothing Or (User Is Nothing = False AndAlso User.Supervisor = True) Then
            Me.cmdDeleteRecommendedCalibrators.Connection = Me.DataConnection.DbConnection
            Me.cmdDeleteRecommendedCalibrators.Transaction = Me.DataConnection.DbTransaction
            Me.cmdDeleteRecommendedCalibrators.Parameters("PROCEDURECODE").Value = calProcCode
            Me.cmdDeleteRecommendedCalibrators.ExecuteNonQuery()
         Else
            'Get the codes of the calibrators and models assigned to received user, calProcCode
            Dim alCodesAfterCalib As ArrayList = GetRecommendedCalibratorCodesByUser(calProcCode, User)
            ' These are the stored codes from before the change. Despite its name,
            ' alCodesAfterCalib holds the current database state, and alAfterCal holds the wanted
            ' state.
            Dim alCodesAfterCalModel As ArrayList = GetRecommendedCalibratorModelCodes(calProcCode)
            'initialize lists to delete calibrators
            Dim alBeforeCalDelete As New ArrayList
            Dim alBeforeCalModelDelete As New ArrayList

            ' bAVA stays True only when a stored code has no match in the wanted list. Those codes
            ' are collected for deletion. For example, stored {3, 5} and wanted {5, 7} mark 3 for
            ' deletion.
            Dim bAVA As Boolean = True
            For Each iBeforeCalCode As Integer In alCodesAfterCalib
               bAVA = True
               For Each iAfterCalCode As Integer In alAfterCal
                  If iBeforeCalCode = iAfterCalCode Then
                     bAVA = False
                     Exit For
                  End If
               Next
               If bAVA Then
                  alBeforeCalDelete.Add(iBeforeCalCode)
               End If
            Next
            ' Same comparison for models. The stored list here covers all users, so a
            ' non-supervisor save can also delete models that another user added.
            For Each iBeforeCalModelCode As Integer In alCodesAfterCalModel
               bAVA = True
               For Each iAfterCalModelCode As Integer In alAfterCalModel
                  If iBeforeCalModelCode = iAfterCalModelCode Then
                     bAVA = False
                     Exit For
                  End If
               Next
               If bAVA Then
                  alBeforeCalModelDelete.Add(iBeforeCalModelCode)
               End If
            Next

            ' Deletes are issued one code at a time, each restricted to this procedure.
            For Each iBeforeCalCode As Integer In alBeforeCalDelete
               Me.cmdDeleteRecommendedCalibratorsByCode.Connection = Me.DataConnection.DbConnection
               Me.cmdDeleteRecommendedCalibratorsByCode.Transaction = Me.DataConnection.DbTransaction
               Me.cmdDeleteRecommendedCalibratorsByCode.Parameters("PROCEDURECODE").Value = calProcCode
               Me.cmdDeleteRecommendedCalibratorsByCode.Parameters("CALIBRATORCODE").Value = iBeforeCalCode
               Me.cmdDeleteRecommendedCalibratorsByCode.ExecuteNonQuery()
            Next
            For Each iBeforeCalModelCode As Integer In alBeforeCalModelDelete
               Me.cmdDeleteRecommendedCalibratorModelsByCode.Connection = Me.DataConnection.DbConnection
               Me.cmdDeleteRecommendedCalibratorModelsByCode.Transaction = Me.DataConnection.DbTransaction
               Me.cmdDeleteRecommendedCalibratorModelsByCode.Parameters("PROCEDURECODE").Value = calProcCode
               Me.cmdDeleteRecommendedCalibratorModelsByCode.Parameters("CALIBRATORMODELCODE").Value = iBeforeCalModelCode
               Me.cmdDeleteRecommendedCalibratorModelsByCode.ExecuteNonQuery()
            Next

            'initialize lists to insert calibrators
            alCodesAfterCalib = GetRecommendedCalibratorCodesByUser(calProcCode, User)
            ' The lists are read again after the deletes, so the insert comparison sees the state
            ' left by the deletes. In the example, this gives {5}.
            alCodesAfterCalModel = GetRecommendedCalibratorModelCodes(calProcCode)
            Dim alAfterCalInsert As ArrayList = New ArrayList
            Dim alAfterCalModelInsert As ArrayList = New ArrayList

            bAVA = True
            ' Wanted codes that are not yet stored become inserts. In the example, only 7 is
            ' inserted, because 5 is already present.
            For Each iAfterCalCode As Integer In alAfterCal
               bAVA = True
               For Each iBeforeCalCode As Integer In alCodesAfterCalib
                  If iBeforeCalCode = iAfterCalCode Then
                     bAVA = False
                     Exit For
                  End If
               Next
               If bAVA Then
                  alAfterCalInsert.Add(iAfterCalCode)
               End If
            Next
            For Each iAfterCalModelCode As Integer In alAfterCalModel
               bAVA = True
               For Each iBeforeCalModelCode As Integer In alCodesAfterCalModel
                  If iBeforeCalModelCode = iAfterCalModelCode Then
                     bAVA = False
                     Exit For
                  End If
               Next
               If bAVA Then
                  alAfterCalModelInsert.Add(iAfterCalModelCode)
               End If
            Next
            ' When nothing was stored, the insert list would equal the wanted list anyway, so the
            ' wanted list is kept as is. Otherwise only the missing codes replace it.
            If alCodesAfterCalib.Count > 0 Then
               alAfterCal = alAfterCalInsert
            End If
            If alCodesAfterCalModel.Count > 0 Then
               alAfterCalModel = alAfterCalModelInsert
            End If
         End If

         ' The insert command is rebound on each pass. Calibrator rows get DBNull as their model
         ' code.
         For Each iAfterCalCode As Integer In alAfterCal
            Me.cmdInsertRecommendedCalibrators.Connection = Me.DataConnection.DbConnection
            Me.cmdInsertRecommendedCalibrators.Transaction = Me.DataConnection.DbTransaction
            Me.cmdInsertRecommendedCalibrators.Parameters("PROCEDURECODE").Value = calProcCode
            Me.cmdInsertRecommendedCalibrators.Parameters("CALIBRATORCODE").Value = iAfterCalCode
            Me.cmdInsertRecommendedCalibrators.Parameters("CALIBRATORMODELCODE").Value = System.DBNull.Value
            Me.cmdInsertRecommendedCalibrators.ExecuteNonQuery()
         Next
         ' Model rows are written through the same INSERT, with DBNull as their calibrator code.
         For Each iAfterCalModelCode As Integer In alAfterCalModel
            Me.cmdInsertRecommendedCalibrators.Connection = Me.DataConnection.DbConnection
            Me.cmdInsertRecommendedCalibrators.Transaction = Me.DataConnection.DbTransaction
            Me.cmdInsertRecommendedCalibrators.Parameters("PROCEDURECODE").Value = calProcCode
            Me.cmdInsertRecommendedCalibrators.Parameters("CALIBRATORCODE").Value = System.DBNull.Value
            Me.cmdInsertRecommendedCalibrators.Parameters("CALIBRATORMODELCODE").Value = iAfterCalModelCode
            Me.cmdInsertRecommendedCalibrators.ExecuteNonQuery()
         Next
      Catch exSQL As System.Data.OleDb.OleDbException
         ' An OleDb error ends the remaining steps, is written to the console and is passed on to
         ' the caller. Statements already executed stay in the current transaction.
         Console.WriteLine(exSQL)
         Throw New ValleRo.BxInvalidOperationExeption(exSQL)
      End Try
   End Sub
#End Region

   ''' <summary>
   ''' Runs inside the connection's current transaction. IsELVILIX True keeps only rows with ISCMX = 1,
   ''' and the result is sorted by VALUE in both cases.
   ''' </summary>
   Public Shared Function GetWorkOrderStatusList(ByVal IsELVILIX As Boolean, ByVal dataConnection As ValleRo.IDataConnection) As ValleRo.RenleRo.ListObj()
      ' Forwards the connection and transaction of the IDataConnection to the private overload.
      Return DbhCalProcedure.GetWorkOrderStatusList(IsELVILIX, dataConnection.DbConnection, dataConnection.DbTransaction)
   End Function
   ''' <summary>
   ''' Builds the query text at call time, so the filter clause is added only when it is requested.
   ''' Each row becomes a ListObj holding the VALUE text and the CODE as an Integer. Exceptions
   ''' propagate to the caller.
   ''' </summary>
   Private Shared Function GetWorkOrderStatusList(ByVal IsELVILIX As Boolean, ByVal dbConn As OleDb.OleDbConnection, ByVal dbTrans As OleDb.OleDbTransaction) As ValleRo.RenleRo.ListObj()
      Dim cmdSearch As System.Data.IDbCommand
      Dim sQuery As New System.Text.StringBuilder
      sQuery.Append("SELECT VALUE, CODE FROM WORKORDERSTATUS")
      ' The spaces around the WHERE clause keep it separated from the table name and from the
      ' ORDER BY clause appended next.
      If IsELVILIX = True Then
         sQuery.Append(" WHERE ISCMX = 1 ")
      End If
      sQuery.Append(" ORDER BY VALUE")
      cmdSearch = New OleDb.OleDbCommand(sQuery.ToString, dbConn, dbTrans)
      Dim recordReader As IDataReader = cmdSearch.ExecuteReader(System.Data.CommandBehavior.SingleResult)
      Dim alObjList As New ArrayList
      While recordReader.Read
         alObjList.Add(New ValleRo.RenleRo.ListObj(recordReader("VALUE").ToString, CInt(recordReader("CODE"))))
      End While
      recordReader.Close()
      cmdSearch.Dispose()
      ' ToArray with the element type produces a typed ListObj array instead of an Object array,
      ' so the CType cast succeeds. When there are no rows, the result is an empty array.
      Return CType(alObjList.ToArray(GetType(ValleRo.RenleRo.ListObj)), ValleRo.RenleRo.ListObj())
   End Function

   ''' <summary>
   ''' Returns SCALEACCURACYCLASSCODE as an Integer when it is present and numeric. No row, DBNull,
   ''' a non-numeric value or an OleDb error all give 0. SetErrorLimitsToProcedure treats 0 as a
   ''' class that yields no limits.
   ''' </summary>
   Public Function GetAccuracyClassCode(ByVal calProcCode As Integer) As Integer
      Me.cmdGetAccuracyClassCode.Connection = Me.DataConnection.DbConnection
      Me.cmdGetAccuracyClassCode.Transaction = Me.DataConnection.DbTransaction
      Try
         Me.cmdGetAccuracyClassCode.Parameters("CODE").Value = calProcCode
         Dim objAccClassCode As Object = Me.cmdGetAccuracyClassCode.ExecuteScalar()
         If objAccClassCode Is Nothing = False AndAlso objAccClassCode Is System.DBNull.Value = False AndAlso IsNumeric(objAccClassCode) Then
            Return CInt(objAccClassCode)
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      End Try   'if exception, it does NOT return explicit value because return default value only
   End Function

   ''' <summary>
   ''' Returns ERRORTYPECODE in the same way as GetAccuracyClassCode, with 0 for any missing or
   ''' unusable value. The code is copied into the error calculation settings of the multi-interval
   ''' path.
   ''' </summary>
   Public Function GetErrorTypeCode(ByVal calProcCode As Integer) As Integer
      Me.cmdGetErrorTypeCode.Connection = Me.DataConnection.DbConnection
      Me.cmdGetErrorTypeCode.Transaction = Me.DataConnection.DbTransaction
      Try
         Me.cmdGetErrorTypeCode.Parameters("CODE").Value = calProcCode
         Dim objErrTypeCode As Object = Me.cmdGetErrorTypeCode.ExecuteScalar()
         If objErrTypeCode Is Nothing = False AndAlso objErrTypeCode Is System.DBNull.Value = False AndAlso IsNumeric(objErrTypeCode) Then
            Return CInt(objErrTypeCode)
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      End Try   'if exception, it does NOT return explicit value because return default value only
   End Function

   ''' <summary>
   ''' Returns SCALESERVICEERROR through CBool, so any non-zero number gives True. No row, DBNull or
   ''' an OleDb error gives False. In GetRejectLimit, True doubles every limit.
   ''' </summary>
   Public Function GetScaleServiceError(ByVal calProcCode As Integer) As Boolean
      Me.cmdGetServiceError.Connection = Me.DataConnection.DbConnection
      Me.cmdGetServiceError.Transaction = Me.DataConnection.DbTransaction
      Try
         Me.cmdGetServiceError.Parameters("CODE").Value = calProcCode
         Dim objServiceError As Object = Me.cmdGetServiceError.ExecuteScalar()
         If objServiceError Is Nothing = False AndAlso objServiceError Is System.DBNull.Value = False Then
            Return CBool(objServiceError)
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      End Try   'if exception, it does NOT return explicit value because return default value only
   End Function

   ''' <summary>
   ''' Returns the SCALEDIVISION count of the procedure's function. Because of the outer join, a
   ''' missing FUNCSCALE row yields DBNull and therefore 0, which SetErrorLimitsToProcedure sends
   ''' down its multi-interval branch.
   ''' </summary>
   Public Function GetScaleIntervals(ByVal calProcCode As Integer) As Integer
      Me.cmdGetScaleIntervals.Connection = Me.DataConnection.DbConnection
      Me.cmdGetScaleIntervals.Transaction = Me.DataConnection.DbTransaction
      Try
         Me.cmdGetScaleIntervals.Parameters("CODE").Value = calProcCode
         Dim objScaleIntervals As Object = Me.cmdGetScaleIntervals.ExecuteScalar()
         If objScaleIntervals Is Nothing = False AndAlso objScaleIntervals Is System.DBNull.Value = False AndAlso IsNumeric(objScaleIntervals) Then
            Return CInt(objScaleIntervals)
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      End Try   'if exception, it does NOT return explicit value because return default value only
   End Function

   ''' <summary>
   ''' Returns the four verification divisions of the first row as raw column objects, so absent
   ''' values are DBNull.Value, not Nothing. The list is empty when there is no row or an OleDb
   ''' error occurs. GetRejectLimit and GetScaleErrorRange check its entries against DBNull.
   ''' </summary>
   Public Function Get_E_Values(ByVal calProcCode As Integer) As ArrayList
      Dim arRet As New ArrayList
      Me.cmdGetEValues.Connection = Me.DataConnection.DbConnection
      Me.cmdGetEValues.Transaction = Me.DataConnection.DbTransaction
      Dim drAccErrLimits As System.Data.IDataReader = Nothing
      Try
         Me.cmdGetEValues.Parameters("CODE").Value = calProcCode
         drAccErrLimits = Me.cmdGetEValues.ExecuteReader(CommandBehavior.SingleResult)
         If drAccErrLimits.Read Then
            ' The order matters: index 0 to 3 correspond to divisions 1 to 4, and the limit
            ' helpers pick an entry by this index.
            arRet.Add(drAccErrLimits("VERIFICATIONSCALEDIVISION1"))
            arRet.Add(drAccErrLimits("VERIFICATIONSCALEDIVISION2"))
            arRet.Add(drAccErrLimits("VERIFICATIONSCALEDIVISION3"))
            arRet.Add(drAccErrLimits("VERIFICATIONSCALEDIVISION4"))
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      Finally
         If drAccErrLimits Is Nothing = False Then
            drAccErrLimits.Close()
         End If
      End Try   'if exception, it does NOT return default value because method return arRet
      Return arRet
   End Function

   ''' <summary>
   ''' Same shape as Get_E_Values for the actual divisions. It is the source of the limits for
   ''' accuracy classes 5 to 9 in the single-interval path.
   ''' </summary>
   Public Function Get_D_Values(ByVal calProcCode As Integer) As ArrayList
      Dim arRet As New ArrayList
      Me.cmdGetDValues.Connection = Me.DataConnection.DbConnection
      Me.cmdGetDValues.Transaction = Me.DataConnection.DbTransaction
      Dim drAccErrLimits As System.Data.IDataReader = Nothing
      Try
         Me.cmdGetDValues.Parameters("CODE").Value = calProcCode
         drAccErrLimits = Me.cmdGetDValues.ExecuteReader(CommandBehavior.SingleResult)
         If drAccErrLimits.Read Then
            arRet.Add(drAccErrLimits("ACTUALSCALEDIVISION1"))
            arRet.Add(drAccErrLimits("ACTUALSCALEDIVISION2"))
            arRet.Add(drAccErrLimits("ACTUALSCALEDIVISION3"))
            arRet.Add(drAccErrLimits("ACTUALSCALEDIVISION4"))
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      Finally
         If drAccErrLimits Is Nothing = False Then
            drAccErrLimits.Close()
         End If
      End Try   'if exception, it does NOT return default value because method return arRet
      Return arRet
   End Function

   ''' <summary>
   ''' Returns the four range-start values of the first row, with DBNull kept. Index k holds the
   ''' start of interval k+1, and the limit helpers compare against indexes 1 to 3 only.
   ''' </summary>
   Public Function GetScaleRanges0(ByVal calProcCode As Integer) As ArrayList
      Dim arRet As New ArrayList
      Me.cmdGetScaleRanges.Connection = Me.DataConnection.DbConnection
      Me.cmdGetScaleRanges.Transaction = Me.DataConnection.DbTransaction
      Dim drAccErrLimits As System.Data.IDataReader = Nothing
      Try
         Me.cmdGetScaleRanges.Parameters("CODE").Value = calProcCode
         drAccErrLimits = Me.cmdGetScaleRanges.ExecuteReader(CommandBehavior.SingleResult)
         If drAccErrLimits.Read Then
            arRet.Add(drAccErrLimits("SCALEDIVISION1RANGE0"))
            arRet.Add(drAccErrLimits("SCALEDIVISION2RANGE0"))
            arRet.Add(drAccErrLimits("SCALEDIVISION3RANGE0"))
            arRet.Add(drAccErrLimits("SCALEDIVISION4RANGE0"))
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      Finally
         If drAccErrLimits Is Nothing = False Then
            drAccErrLimits.Close()
         End If
      End Try   'if exception, it does NOT return default value because method return arRet
      Return arRet
   End Function

   ''' <summary>
   ''' Returns the unit text for the procedure and entity role. DBNull or an OleDb error gives
   ''' Nothing, and a missing row makes CStr(Nothing) return Nothing as well.
   ''' </summary>
   Public Function GetSpanUnit(ByVal calProcCode As Integer, ByVal entityRoleCode As Integer) As String
      Me.cmdGetSpanUnit.Connection = Me.DataConnection.DbConnection
      Me.cmdGetSpanUnit.Transaction = Me.DataConnection.DbTransaction

      Dim objSpanUnit As Object
      Dim drSpanUnit As System.Data.IDataReader = Nothing
      Try
         Me.cmdGetSpanUnit.Parameters("CODE").Value = calProcCode
         Me.cmdGetSpanUnit.Parameters("ENTITYROLECODE").Value = entityRoleCode
         objSpanUnit = Me.cmdGetSpanUnit.ExecuteScalar()
         If objSpanUnit Is System.DBNull.Value Then
            Return Nothing
         End If
         ' The Finally block closes drSpanUnit only when it is set. It is never assigned here,
         ' because the value comes from ExecuteScalar.
         Return CStr(objSpanUnit)
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Return Nothing
      Finally
         If drSpanUnit Is Nothing = False Then
            drSpanUnit.Close()
         End If
      End Try
   End Function

   ''' <summary>
   ''' Return Nothing in a function typed As Integer yields 0, so DBNull, a missing row and an OleDb
   ''' error all come back as 0. Callers cannot tell these apart from a stored 0.
   ''' </summary>
   Public Function GetSpanUnitDbCode(ByVal calProcCode As Integer, ByVal entityRoleCode As Integer) As Integer
      Me.cmdGetSpanUnitDbCode.Connection = Me.DataConnection.DbConnection
      Me.cmdGetSpanUnitDbCode.Transaction = Me.DataConnection.DbTransaction

      Dim objSpanUnitDbCode As Object
      Dim drSpanUnit As System.Data.IDataReader = Nothing
      Try
         Me.cmdGetSpanUnitDbCode.Parameters("CODE").Value = calProcCode
         Me.cmdGetSpanUnitDbCode.Parameters("ENTITYROLECODE").Value = entityRoleCode
         objSpanUnitDbCode = Me.cmdGetSpanUnitDbCode.ExecuteScalar()
         If objSpanUnitDbCode Is System.DBNull.Value Then
            ' This is converted to 0 by the Integer return type.
            Return Nothing
         End If
         Return CInt(objSpanUnitDbCode)
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Return Nothing
      Finally
         If drSpanUnit Is Nothing = False Then
            drSpanUnit.Close()
         End If
      End Try
   End Function

   ''' <summary>
   ''' Follows the same pattern as GetSpanUnitDbCode: any missing value or OleDb error returns 0.
   ''' </summary>
   Public Function GetMethodDbCode(ByVal calProcCode As Integer, ByVal entityRoleCode As Integer) As Integer
      Me.cmdGetMethodDbCode.Connection = Me.DataConnection.DbConnection
      Me.cmdGetMethodDbCode.Transaction = Me.DataConnection.DbTransaction

      Dim objMethodDbCode As Object
      Dim drMethod As System.Data.IDataReader = Nothing
      Try
         Me.cmdGetMethodDbCode.Parameters("CODE").Value = calProcCode
         Me.cmdGetMethodDbCode.Parameters("ENTITYROLECODE").Value = entityRoleCode
         objMethodDbCode = Me.cmdGetMethodDbCode.ExecuteScalar()
         If objMethodDbCode Is System.DBNull.Value Then
            Return Nothing
         End If
         Return CInt(objMethodDbCode)
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Return Nothing
      Finally
         If drMethod Is Nothing = False Then
            drMethod.Close()
         End If
      End Try
   End Function

   ''' <summary>Updates the field isactive of procedures that belong to a position or device.</summary>
   ''' <param name="bActive">Inactive or active value</param>
   ''' <param name="bPos">True if Code identifies a position, False if it identifies a device</param>
   ''' <remarks></remarks>
   Public Sub UpdateProcedureActivation(ByVal bPos As Boolean, ByVal bActive As Boolean, ByVal Code As Integer)
      ' Builds the UPDATE text at call time. For bPos True, bActive False and Code 12, it sets
      ' ISACTIVE = 0 on every procedure whose FUNCCODE belongs to a function with POSCODE = 12.
      ' OleDb errors are rethrown wrapped, without writing to the console.
      Dim cmdInsert As System.Data.IDbCommand = Nothing
      Try
         Dim sqlQuery As New System.Text.StringBuilder
         With sqlQuery
            .Append("UPDATE CALPROCEDURE SET ISACTIVE = ")
            If bActive = True Then
               .Append("1")
            Else
               .Append("0")
            End If
            ' The subquery collects the function codes that have procedures under the given owner.
            ' The outer UPDATE then changes all procedures of those functions at once.
            .Append(" WHERE (FUNCCODE IN (SELECT CALPROCEDURE.FUNCCODE FROM FUNC ")
            .Append(" INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE FUNC.")
            If bPos = True Then
               .Append("POSCODE = ")
            Else
               .Append("DEVCODE = ")
            End If
            ' The owner code is written into the SQL text as an Integer.
            .Append(Code)
            .Append("))")
         End With

         cmdInsert = New System.Data.OleDb.OleDbCommand(sqlQuery.ToString, Me.DataConnection.DbConnection, Me.DataConnection.DbTransaction)
         cmdInsert.ExecuteNonQuery()

      Catch exSQL As System.Data.OleDb.OleDbException
         Throw New ValleRo.BxInvalidOperationExeption(exSQL)
      Finally
         cmdInsert.Dispose()
      End Try
   End Sub

   ''' <summary>
   ''' Reads the ten stored reject limits of the procedure. DBNull is converted to Nothing, so each
   ''' slot compares directly with the Nothing placeholders that SetErrorLimitsToProcedure builds.
   ''' The list holds ten entries, or none when there is no row or an OleDb error occurs.
   ''' </summary>
   Public Function GetOldRejectIfScaleErrors(ByVal calProcCode As Integer) As ArrayList
      Dim alLimits As New ArrayList
      Me.cmdGetCurrentRejectIfScaleErrors.Connection = Me.DataConnection.DbConnection
      Me.cmdGetCurrentRejectIfScaleErrors.Transaction = Me.DataConnection.DbTransaction

      Dim drRejectScaleError As System.Data.IDataReader = Nothing
      Try
         Me.cmdGetCurrentRejectIfScaleErrors.Parameters("CODE").Value = calProcCode
         drRejectScaleError = Me.cmdGetCurrentRejectIfScaleErrors.ExecuteReader(CommandBehavior.SingleResult)
         If drRejectScaleError.Read Then
            ' If with three operands evaluates only the chosen branch, so the column is read a
            ' second time only when it is not DBNull.
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR1") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR1")))
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR2") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR2")))
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR3") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR3")))
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR4") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR4")))
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR5") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR5")))
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR6") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR6")))
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR7") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR7")))
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR8") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR8")))
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR9") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR9")))
            alLimits.Add(If(drRejectScaleError("SCALEREJECTIFERROR10") Is System.DBNull.Value, Nothing, drRejectScaleError("SCALEREJECTIFERROR10")))
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      Finally
         If drRejectScaleError Is Nothing = False Then
            drRejectScaleError.Close()
         End If
      End Try
      Return alLimits
   End Function

   ''' <summary>
   ''' Reads the ten stored ranges in the same way, with Nothing for DBNull. The result is ten
   ''' entries, or an empty list.
   ''' </summary>
   Public Function GetOldScaleErrorRanges(ByVal calProcCode As Integer) As ArrayList
      Dim alRanges As New ArrayList
      Me.cmdGetCurrentScaleErrorRanges.Connection = Me.DataConnection.DbConnection
      Me.cmdGetCurrentScaleErrorRanges.Transaction = Me.DataConnection.DbTransaction

      Dim drScaleErrRange As System.Data.IDataReader = Nothing
      Try
         Me.cmdGetCurrentScaleErrorRanges.Parameters("CODE").Value = calProcCode
         drScaleErrRange = Me.cmdGetCurrentScaleErrorRanges.ExecuteReader(CommandBehavior.SingleResult)
         If drScaleErrRange.Read Then
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE1") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE1")))
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE2") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE2")))
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE3") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE3")))
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE4") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE4")))
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE5") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE5")))
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE6") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE6")))
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE7") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE7")))
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE8") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE8")))
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE9") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE9")))
            alRanges.Add(If(drScaleErrRange("SCALEERRORRANGE10") Is System.DBNull.Value, Nothing, drScaleErrRange("SCALEERRORRANGE10")))
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      Finally
         If drScaleErrRange Is Nothing = False Then
            drScaleErrRange.Close()
         End If
      End Try
      Return alRanges
   End Function

   ''' <summary>
   ''' Reads the ten stored resolutions, with Nothing for DBNull. Note that the first column has no
   ''' numeric suffix, while the others run from 2 to 10.
   ''' </summary>
   Public Function GetOldRejectIfScaleErrorResolutions(ByVal calProcCode As Integer) As ArrayList
      Dim alLimitsRes As New ArrayList
      Me.cmdGetCurrentScaleErrorResolutions.Connection = Me.DataConnection.DbConnection
      Me.cmdGetCurrentScaleErrorResolutions.Transaction = Me.DataConnection.DbTransaction

      Dim drRejectScaleErrorRes As System.Data.IDataReader = Nothing
      Try
         Me.cmdGetCurrentScaleErrorResolutions.Parameters("CODE").Value = calProcCode
         drRejectScaleErrorRes = Me.cmdGetCurrentScaleErrorResolutions.ExecuteReader(CommandBehavior.SingleResult)
         If drRejectScaleErrorRes.Read Then
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION")))
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION2") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION2")))
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION3") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION3")))
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION4") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION4")))
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION5") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION5")))
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION6") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION6")))
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION7") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION7")))
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION8") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION8")))
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION9") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION9")))
            alLimitsRes.Add(If(drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION10") Is System.DBNull.Value, Nothing, drRejectScaleErrorRes("SCALEREJECTIFERRORRESOLUTION10")))
         End If
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
      Finally
         If drRejectScaleErrorRes Is Nothing = False Then
            drRejectScaleErrorRes.Close()
         End If
      End Try
      Return alLimitsRes
   End Function

   ''' <summary>
   ''' range, limit and resolution must each hold at least ten entries; index 0 to 9 map to fields 1
   ''' to 10. OleDb errors are written to the console and passed on to the caller.
   ''' </summary>
   Public Sub UpdateScaleErrorLimits(ByVal procCode As Integer, ByVal range As ArrayList, ByVal limit As ArrayList, ByVal resolution As ArrayList)
      ' Rebinds the prepared update to the current connection and transaction before setting its
      ' values.
      Me.cmdUpdateScaleErrorLimits.Connection = Me.DataConnection.DbConnection
      Me.cmdUpdateScaleErrorLimits.Transaction = Me.DataConnection.DbTransaction

      Try
         Me.cmdUpdateScaleErrorLimits.Parameters("CODE").Value = procCode

         ' Lists with fewer than ten entries throw ArgumentOutOfRangeException here. That is not
         ' an OleDbException, so it propagates unwrapped. Entries past index 9 are ignored.
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE1").Value = range(0)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE2").Value = range(1)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE3").Value = range(2)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE4").Value = range(3)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE5").Value = range(4)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE6").Value = range(5)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE7").Value = range(6)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE8").Value = range(7)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE9").Value = range(8)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEERRORRANGE10").Value = range(9)

         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR1").Value = limit(0)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR2").Value = limit(1)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR3").Value = limit(2)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR4").Value = limit(3)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR5").Value = limit(4)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR6").Value = limit(5)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR7").Value = limit(6)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR8").Value = limit(7)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR9").Value = limit(8)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERROR10").Value = limit(9)

         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION").Value = resolution(0)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION2").Value = resolution(1)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION3").Value = resolution(2)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION4").Value = resolution(3)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION5").Value = resolution(4)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION6").Value = resolution(5)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION7").Value = resolution(6)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION8").Value = resolution(7)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION9").Value = resolution(8)
         Me.cmdUpdateScaleErrorLimits.Parameters("SCALEREJECTIFERRORRESOLUTION10").Value = resolution(9)

         Me.cmdUpdateScaleErrorLimits.ExecuteNonQuery()
      Catch exSQL As System.Data.OleDb.OleDbException
         Console.WriteLine(exSQL)
         Throw New ValleRo.BxInvalidOperationExeption(exSQL)
      End Try
   End Sub

   ''' <summary>
   ''' Recomputes the ten range, limit and resolution slots of a scale procedure from its stored
   ''' divisions, accuracy class, error type and service flag. The single-interval path uses
   ''' GetRejectLimit and GetScaleErrorRange with fixed class thresholds. Other interval counts go
   ''' through the error calculation of an InstrumentFunction. The row is updated only when limits
   ''' or ranges differ from the stored ones. Classes it does not handle return without writing
   ''' anything.
   ''' </summary>
   Public Sub SetErrorLimitsToProcedure(ByVal procCode As Integer, ByVal funcCoreData As FunctionCore, Optional ByVal writeToAuditTrail As Boolean = False)
      ' All reads run before any computation, using the same DataConnection. Readers that fail
      ' return empty lists or zero values instead of throwing.
      Dim alEValues As ArrayList = Me.Get_E_Values(procCode)
      Dim alDValues As ArrayList = Me.Get_D_Values(procCode)
      Dim alScaleRanges As ArrayList = Me.GetScaleRanges0(procCode)
      ' A procedure with no FUNCSCALE row gets 0 here and therefore takes the multi-interval
      ' branch, where ScaleDivisions 0 sets every division to NaN.
      Dim iScaleIntervals As Integer = Me.GetScaleIntervals(procCode)
      Dim iAccClassCode As Integer = Me.GetAccuracyClassCode(procCode)
      Dim bSrvcErrors As Boolean = Me.GetScaleServiceError(procCode)
      Dim iErrTypeCode As Integer = Me.GetErrorTypeCode(procCode)
      Dim alOldRejectScaleErrors As ArrayList = Me.GetOldRejectIfScaleErrors(procCode)
      Dim alOldScaleErrorRanges As ArrayList = Me.GetOldScaleErrorRanges(procCode)
      Dim alOldRejectScaleErrorsRes As ArrayList = Me.GetOldRejectIfScaleErrorResolutions(procCode)


      ' The E1 to E10 names label five slots. Class 8 fills all five, classes 7 and 9 fill four
      ' and leave the E10 slot Nothing, and classes 5, 6 and 1 to 4 fill three.
      Dim sReject1E1 As String = Nothing
      Dim sReject1E2 As String = Nothing
      Dim sReject1E3 As String = Nothing
      Dim sReject1E5 As String = Nothing
      Dim sReject1E10 As String = Nothing
      Dim sRange1E1 As String = Nothing
      Dim sRange1E2 As String = Nothing
      Dim sRange1E3 As String = Nothing
      Dim sRange1E5 As String = Nothing
      Dim sRange1E10 As String = Nothing

      Dim alRanges As New ArrayList
      Dim alLimits As New ArrayList
      Dim alResolutions As New ArrayList
      Dim bArrayDiffer As Boolean

      'Acc Class Percent and span intervals = 1
      If iScaleIntervals = 1 Then
         'Acc Class Percent
         If iAccClassCode = 5 Then
            ' Classes 5 to 9 take their limits from the actual divisions (D values). The first
            ' argument is the threshold multiplied by the division to give a range start; the
            ' second is the multiple of the division used as the limit.
            sReject1E1 = Me.GetRejectLimit(0, 1, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E2 = Me.GetRejectLimit(50000, 2, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E3 = Me.GetRejectLimit(200000, 3, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sRange1E1 = Me.GetScaleErrorRange(0, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E2 = Me.GetScaleErrorRange(50000, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E3 = Me.GetScaleErrorRange(200000, alDValues, alScaleRanges, iScaleIntervals)
         ElseIf iAccClassCode = 6 Then
            sReject1E1 = Me.GetRejectLimit(0, 1, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E2 = Me.GetRejectLimit(5000, 2, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E3 = Me.GetRejectLimit(20000, 3, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sRange1E1 = Me.GetScaleErrorRange(0, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E2 = Me.GetScaleErrorRange(5000, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E3 = Me.GetScaleErrorRange(20000, alDValues, alScaleRanges, iScaleIntervals)
         ElseIf iAccClassCode = 7 Then
            sReject1E1 = Me.GetRejectLimit(0, 1, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E2 = Me.GetRejectLimit(500, 2, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E3 = Me.GetRejectLimit(2000, 3, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            ' Example for class 7 with a D value of 0.5 and no service errors: ranges 0, 250, 1000
            ' and 2000, and limits 0.5, 1, 1.5 and 2.5. With service errors, the limits double to
            ' 1, 2, 3 and 5.
            sReject1E5 = Me.GetRejectLimit(4000, 5, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sRange1E1 = Me.GetScaleErrorRange(0, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E2 = Me.GetScaleErrorRange(500, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E3 = Me.GetScaleErrorRange(2000, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E5 = Me.GetScaleErrorRange(4000, alDValues, alScaleRanges, iScaleIntervals)
         ElseIf iAccClassCode = 8 Then
            ' Class 8 has five steps, with limit multiples 1 to 5 at thresholds 0, 500, 1000, 1500
            ' and 2000. The fourth and fifth results go into the E5 and E10 slots.
            sReject1E1 = Me.GetRejectLimit(0, 1, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E2 = Me.GetRejectLimit(500, 2, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E3 = Me.GetRejectLimit(1000, 3, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E5 = Me.GetRejectLimit(1500, 4, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E10 = Me.GetRejectLimit(2000, 5, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sRange1E1 = Me.GetScaleErrorRange(0, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E2 = Me.GetScaleErrorRange(500, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E3 = Me.GetScaleErrorRange(1000, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E5 = Me.GetScaleErrorRange(1500, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E10 = Me.GetScaleErrorRange(2000, alDValues, alScaleRanges, iScaleIntervals)
         ElseIf iAccClassCode = 9 Then
            sReject1E1 = Me.GetRejectLimit(0, 1, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E2 = Me.GetRejectLimit(50, 2, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E3 = Me.GetRejectLimit(200, 3, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E5 = Me.GetRejectLimit(400, 5, alDValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sRange1E1 = Me.GetScaleErrorRange(0, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E2 = Me.GetScaleErrorRange(50, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E3 = Me.GetScaleErrorRange(200, alDValues, alScaleRanges, iScaleIntervals)
            sRange1E5 = Me.GetScaleErrorRange(400, alDValues, alScaleRanges, iScaleIntervals)
            'Acc Class e or d(e)
         ElseIf iAccClassCode = 1 Then
            ' Classes 1 to 4 use the verification divisions (E values) with multiples 0.5, 1 and
            ' 1.5. For example, class 1 with an E value of 2 gives ranges 0, 100000 and 400000 and
            ' limits 1, 2 and 3.
            sReject1E1 = Me.GetRejectLimit(0, 0.5, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E2 = Me.GetRejectLimit(50000, 1, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E3 = Me.GetRejectLimit(200000, 1.5, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sRange1E1 = Me.GetScaleErrorRange(0, alEValues, alScaleRanges, iScaleIntervals)
            sRange1E2 = Me.GetScaleErrorRange(50000, alEValues, alScaleRanges, iScaleIntervals)
            sRange1E3 = Me.GetScaleErrorRange(200000, alEValues, alScaleRanges, iScaleIntervals)
         ElseIf iAccClassCode = 2 Then
            sReject1E1 = Me.GetRejectLimit(0, 0.5, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E2 = Me.GetRejectLimit(5000, 1, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E3 = Me.GetRejectLimit(20000, 1.5, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sRange1E1 = Me.GetScaleErrorRange(0, alEValues, alScaleRanges, iScaleIntervals)
            sRange1E2 = Me.GetScaleErrorRange(5000, alEValues, alScaleRanges, iScaleIntervals)
            sRange1E3 = Me.GetScaleErrorRange(20000, alEValues, alScaleRanges, iScaleIntervals)
         ElseIf iAccClassCode = 3 Then
            sReject1E1 = Me.GetRejectLimit(0, 0.5, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E2 = Me.GetRejectLimit(500, 1, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E3 = Me.GetRejectLimit(2000, 1.5, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sRange1E1 = Me.GetScaleErrorRange(0, alEValues, alScaleRanges, iScaleIntervals)
            sRange1E2 = Me.GetScaleErrorRange(500, alEValues, alScaleRanges, iScaleIntervals)
            sRange1E3 = Me.GetScaleErrorRange(2000, alEValues, alScaleRanges, iScaleIntervals)
         ElseIf iAccClassCode = 4 Then
            sReject1E1 = Me.GetRejectLimit(0, 0.5, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E2 = Me.GetRejectLimit(50, 1, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sReject1E3 = Me.GetRejectLimit(200, 1.5, alEValues, alScaleRanges, iScaleIntervals, bSrvcErrors)
            sRange1E1 = Me.GetScaleErrorRange(0, alEValues, alScaleRanges, iScaleIntervals)
            sRange1E2 = Me.GetScaleErrorRange(50, alEValues, alScaleRanges, iScaleIntervals)
            sRange1E3 = Me.GetScaleErrorRange(200, alEValues, alScaleRanges, iScaleIntervals)
         Else
            ' Any other class code, including 0 from a missing value, ends the method with nothing
            ' written or audited.
            Return
         End If
         'Assign values to repetition error 4 and 5
         alRanges.Add(Double.Parse(sRange1E1))
         ' Double.Parse reads strings that Double.ToString produced in the same current culture,
         ' so the values round-trip. The first three slots are always filled in this branch.
         alRanges.Add(Double.Parse(sRange1E2))
         alRanges.Add(Double.Parse(sRange1E3))
         If sRange1E5 Is Nothing Then
            alRanges.Add(Nothing)
         Else
            alRanges.Add(Double.Parse(sRange1E5))
         End If
         If sRange1E10 Is Nothing Then
            alRanges.Add(Nothing)
         Else
            alRanges.Add(Double.Parse(sRange1E10))
         End If
         ' Limits follow the same five-slot layout as the ranges, with Nothing for unused slots.
         alLimits.Add(Double.Parse(sReject1E1))
         alLimits.Add(Double.Parse(sReject1E2))
         alLimits.Add(Double.Parse(sReject1E3))
         'if other instrument, 5 will be vanished.
         If sReject1E5 Is Nothing Then
            alLimits.Add(Nothing)
         Else
            alLimits.Add(Double.Parse(sReject1E5))
         End If
         'if other instrument, 10 will be vanished.
         If sReject1E10 Is Nothing Then
            alLimits.Add(Nothing)
         Else
            alLimits.Add(Double.Parse(sReject1E10))
         End If

         'Get maximum resolution of 1 to 10 fields
         Dim iResolution As Integer = Integer.MinValue
         ' Finds the largest Resolution among the non-empty limits. Every filled slot then
         ' receives that single value; GetFriendlyErrorResolution shows for example 2 as 0.01. If
         ' every limit were Nothing, Integer.MinValue would remain.
         For Each objValue As Object In alLimits
            If Not objValue Is Nothing Then
               Dim lValue As New TalbedexAppData.Value(objValue.ToString, TalbedexAppData.Value.UseAwayFromZeroRounding)
               Dim iNewResolution As Integer = lValue.Resolution
               If iNewResolution > iResolution Then
                  iResolution = iNewResolution
               End If
            End If
         Next
         ' The first three resolutions are always written, because the first three limits are
         ' always present in this branch.
         alResolutions.Add(iResolution)
         alResolutions.Add(iResolution)
         alResolutions.Add(iResolution)
         'Resolution 5 and 10
         If sReject1E5 Is Nothing Then
            alResolutions.Add(Nothing)
         Else
            alResolutions.Add(iResolution)
         End If
         If sReject1E10 Is Nothing Then
            alResolutions.Add(Nothing)
         Else
            alResolutions.Add(iResolution)
         End If

         ' Pads each list from five to ten entries. UpdateScaleErrorLimits needs ten entries in
         ' each list, and the comparison below walks up to ten stored entries.
         alRanges.Add(Nothing)
         alRanges.Add(Nothing)
         alRanges.Add(Nothing)
         alRanges.Add(Nothing)
         alRanges.Add(Nothing)

         alLimits.Add(Nothing)
         alLimits.Add(Nothing)
         alLimits.Add(Nothing)
         alLimits.Add(Nothing)
         alLimits.Add(Nothing)

         alResolutions.Add(Nothing)
         alResolutions.Add(Nothing)
         alResolutions.Add(Nothing)
         alResolutions.Add(Nothing)
         alResolutions.Add(Nothing)
      Else 'If Me.iScaleIntervals = 1
         ' Class codes 0 and 10 return without any change. Every other code, including the 1 to 9
         ' handled above, is passed to the error calculation when the interval count is not 1.
         If iAccClassCode = 0 OrElse iAccClassCode = 10 Then
            Return
         Else
            'Other acc class
            Dim instrumentFunction As New TalbedexAppData.InstrumentFunction(0)

            ' The function object exists only to feed ScaleErrorLimitCoordinates. It is not saved
            ' anywhere.
            instrumentFunction.EventClass = EventClasses.SCALE_CALIBRATION
            instrumentFunction.ErrCalculation.DisplayErrorType = iErrTypeCode

            ' The input range is taken from funcCoreData.Input.Min and Max, so the coordinates
            ' depend on the caller's function data as well as on the stored procedure values.
            Dim inputRange As New TalbedexAppData.Range(New TalbedexAppData.MeasUnit(0, -144, String.Empty, 0, 0, 0), _
               New TalbedexAppData.Value(funcCoreData.Input.Min, TalbedexAppData.Value.UseAwayFromZeroRounding), _
               New TalbedexAppData.Value(funcCoreData.Input.Max, TalbedexAppData.Value.UseAwayFromZeroRounding))
            Dim inputIo As New TalbedexAppData.IOBlockMass(0, inputRange)
            instrumentFunction.Input = inputIo

            instrumentFunction.ScaleInstrument = New TalbedexAppData.ScaleInstrument

            ' Divisions beyond the interval count are set to NaN rather than read. For example,
            ' with two intervals, divisions 1 and 2 come from the lists and divisions 3 and 4 are
            ' NaN. Reading a higher index would fail, because each list has at most four entries.
            instrumentFunction.ScaleInstrument.ScaleDivisions = iScaleIntervals
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 1 Then
               instrumentFunction.ScaleInstrument.ActualScaleDivision1 = CDbl(alDValues(0))
            Else
               instrumentFunction.ScaleInstrument.ActualScaleDivision1 = Double.NaN
            End If
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 2 Then
               instrumentFunction.ScaleInstrument.ActualScaleDivision2 = CDbl(alDValues(1))
            Else
               instrumentFunction.ScaleInstrument.ActualScaleDivision2 = Double.NaN
            End If
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 3 Then
               instrumentFunction.ScaleInstrument.ActualScaleDivision3 = CDbl(alDValues(2))
            Else
               instrumentFunction.ScaleInstrument.ActualScaleDivision3 = Double.NaN
            End If
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 4 Then
               instrumentFunction.ScaleInstrument.ActualScaleDivision4 = CDbl(alDValues(3))
            Else
               instrumentFunction.ScaleInstrument.ActualScaleDivision4 = Double.NaN
            End If

            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 1 Then
               instrumentFunction.ScaleInstrument.VerificationScaleDivision1 = CDbl(alEValues(0))
            Else
               instrumentFunction.ScaleInstrument.VerificationScaleDivision1 = Double.NaN
            End If
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 2 Then
               instrumentFunction.ScaleInstrument.VerificationScaleDivision2 = CDbl(alEValues(1))
            Else
               instrumentFunction.ScaleInstrument.VerificationScaleDivision2 = Double.NaN
            End If
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 3 Then
               instrumentFunction.ScaleInstrument.VerificationScaleDivision3 = CDbl(alEValues(2))
            Else
               instrumentFunction.ScaleInstrument.VerificationScaleDivision3 = Double.NaN
            End If
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 4 Then
               instrumentFunction.ScaleInstrument.VerificationScaleDivision4 = CDbl(alEValues(3))
            Else
               instrumentFunction.ScaleInstrument.VerificationScaleDivision4 = Double.NaN
            End If

            ' By default, scalability should not be tested. If the mode were not
            ' set to invalid, the increasing-load erros would have calculated with
            ' Range0 errors instead of their regular ranges.
            Dim scalabilityMode As ScalabilityModes = -2
            ' For range 0 of division 1, the test is greater than 1, while the other divisions use
            ' greater or equal. With a single interval, this value is therefore NaN.
            If instrumentFunction.ScaleInstrument.ScaleDivisions > 1 Then
               instrumentFunction.ScaleInstrument.ScaleDivision1Range0 = CDbl(alScaleRanges(0))
            Else
               instrumentFunction.ScaleInstrument.ScaleDivision1Range0 = Double.NaN
            End If
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 2 Then
               instrumentFunction.ScaleInstrument.ScaleDivision2Range0 = CDbl(alScaleRanges(1))
            Else
               instrumentFunction.ScaleInstrument.ScaleDivision2Range0 = Double.NaN
            End If
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 3 Then
               instrumentFunction.ScaleInstrument.ScaleDivision3Range0 = CDbl(alScaleRanges(2))
            Else
               instrumentFunction.ScaleInstrument.ScaleDivision3Range0 = Double.NaN
            End If
            If instrumentFunction.ScaleInstrument.ScaleDivisions >= 4 Then
               instrumentFunction.ScaleInstrument.ScaleDivision4Range0 = CDbl(alScaleRanges(3))
            Else
               instrumentFunction.ScaleInstrument.ScaleDivision4Range0 = Double.NaN
            End If

            ' The procedure object carries the accuracy class, the error type and the service flag
            ' into the calculation through the event result built next.
            Dim calProcedureScale As New TalbedexAppData.CalnProcedureScale(instrumentFunction, 0, String.Empty, _
               scalabilityMode)
            calProcedureScale.AccuracyClass = iAccClassCode
            ' The error type is set both on the function's error calculation and on the limits
            ' object.
            calProcedureScale.ScaleErrorLimits = New TalbedexAppData.ScaleErrorLimits(Nothing, instrumentFunction.ErrCalculation)
            calProcedureScale.ScaleErrorLimits.ValuesType = iErrTypeCode
            calProcedureScale.ServiceErrors = bSrvcErrors

            Dim eventResult As New TalbedexAppData.EventResult(CType(calProcedureScale, ValtaRa.CalnProcedure))

            ' Each coordinate is a Double array. Its first element goes to the range list, its
            ' second to the limit list.
            Dim coordinates As ArrayList = instrumentFunction.ErrCalculation.ScaleErrorLimitCoordinates(eventResult)

            Dim iRangeCounter As Integer = 0
            ' A coordinate is kept only when its elements 0 and 2 differ. Kept entries fill the
            ' slots in the order returned.
            For Each coordinateLimit As Double() In coordinates
               'coordinateLimit[0] = range and coordinateLimit[1] = mpe
               ' Do not OUTPUT the first and last coordinate arrays
               If coordinateLimit(0) <> coordinateLimit(2) Then
                  alRanges.Add(coordinateLimit(0))
                  alLimits.Add(coordinateLimit(1))
                  iRangeCounter += 1
               End If
            Next
            ' Pads both lists up to ten entries. If more than ten coordinates are kept, the lists
            ' grow beyond ten and UpdateScaleErrorLimits writes only the first ten.
            For iIndex As Integer = iRangeCounter To 10 - 1 Step 1
               alRanges.Add(Nothing)
               alLimits.Add(Nothing)
            Next
            'Get maximum resolution of 1 to 10 fields
            Dim iResolution As Integer = Integer.MinValue
            ' Applies the same largest-Resolution rule as the single-interval branch, over the
            ' computed limits.
            For Each objValue As Object In alLimits
               If Not objValue Is Nothing Then
                  Dim lValue As New TalbedexAppData.Value(objValue.ToString, TalbedexAppData.Value.UseAwayFromZeroRounding)
                  Dim iNewResolution As Integer = lValue.Resolution
                  If iNewResolution > iResolution Then
                     iResolution = iNewResolution
                  End If
               End If
            Next
            ' Resolutions are set only where a limit exists, so Nothing limits keep Nothing
            ' resolutions. The list is exactly as long as the limit list.
            For Each objValue As Object In alLimits
               If Not objValue Is Nothing Then
                  alResolutions.Add(iResolution)
               Else
                  alResolutions.Add(Nothing)
               End If
            Next
         End If
      End If 'If Me.iScaleIntervals = 1

      'Compare arrays to detect a difference, loop for all fields.
      bArrayDiffer = False
      ' Walks over the stored limits, so an empty stored list from a missing row or a read error
      ' finds no difference and nothing is written. The check against the new count keeps indexes
      ' within alLimits.
      For iIndex As Integer = 0 To alOldRejectScaleErrors.Count - 1 Step 1
         If alLimits.Count - 1 >= iIndex Then
            If Me.MpeDiffers(alOldRejectScaleErrors(iIndex), alLimits(iIndex)) Then
               bArrayDiffer = True
               Exit For
            End If
         End If
      Next
      ' Ranges are compared only when the limits all match. Resolutions are never compared, so a
      ' change in resolution alone writes nothing.
      If bArrayDiffer = False Then
         For iIndex As Integer = 0 To alOldScaleErrorRanges.Count - 1
            If alRanges.Count - 1 >= iIndex Then
               If Me.MpeDiffers(alOldScaleErrorRanges(iIndex), alRanges(iIndex)) Then
                  bArrayDiffer = True
                  Exit For
               End If
            End If
         Next
      End If

      ' The whole row is rewritten even when only one slot changed. For example, if limit 2
      ' changed from 0.5 to 1, all thirty values are written, and with auditing one MPE 2 entry is
      ' logged.
      If bArrayDiffer Then
         Me.UpdateScaleErrorLimits(procCode, alRanges, alLimits, alResolutions)
         'Add to Audit Trail
         If writeToAuditTrail Then
            ' Auditing repeats the comparisons slot by slot and writes one record per changed
            ' field, with the old and new values as text and Nothing shown as an empty string. The
            ' label numbers are the index plus 1.
            For iIndex As Integer = 0 To alOldRejectScaleErrors.Count - 1 Step 1
               If alLimits.Count - 1 >= iIndex Then
                  If Me.MpeDiffers(alOldRejectScaleErrors(iIndex), alLimits(iIndex)) Then
                     Me.auditTrailLog.AddNewRecordToLog(Me.uiText.GetUniversalText("CALPROCEDURE", "Procedure"), _
                        Me.ObjectKeyFieldValue(New CalProcedure("", procCode), Me.DataConnection), _
                        Me.uiText.GetUniversalText("MODIFIED", "Modified"), _
                        ActionNotes.Modified, _
                        String.Empty, String.Empty, _
                        Me.uiText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " " & (iIndex + 1).ToString, _
                        If(alOldRejectScaleErrors(iIndex) Is Nothing, "", alOldRejectScaleErrors(iIndex).ToString), _
                        If(alLimits(iIndex) Is Nothing, "", alLimits(iIndex).ToString))
                  End If
               End If
            Next
            For iIndex As Integer = 0 To alOldScaleErrorRanges.Count - 1
               If alRanges.Count - 1 >= iIndex Then
                  If Me.MpeDiffers(alOldScaleErrorRanges(iIndex), alRanges(iIndex)) Then
                     Me.auditTrailLog.AddNewRecordToLog(Me.uiText.GetUniversalText("CALPROCEDURE", "Procedure"), _
                        Me.ObjectKeyFieldValue(New CalProcedure("", procCode), Me.DataConnection), _
                        Me.uiText.GetUniversalText("MODIFIED", "Modified"), _
                        ActionNotes.Modified, _
                        String.Empty, String.Empty, _
                        Me.uiText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError" & (iIndex + 1).ToString, "MPE Range " & (iIndex + 1).ToString), _
                        If(alOldScaleErrorRanges(iIndex) Is Nothing, "", alOldScaleErrorRanges(iIndex).ToString), _
                        If(alRanges(iIndex) Is Nothing, "", alRanges(iIndex).ToString))
                  End If
               End If
            Next
            ' Resolutions are audited only here, after limits or ranges have triggered the update.
            ' Their values pass through GetFriendlyErrorResolution, so Integer.MinValue or
            ' unmapped numbers appear as an empty string.
            For iIndex As Integer = 0 To alOldRejectScaleErrorsRes.Count - 1 Step 1
               If alResolutions.Count - 1 >= iIndex Then
                  If Me.MpeDiffers(alOldRejectScaleErrorsRes(iIndex), alResolutions(iIndex)) Then
                     Me.auditTrailLog.AddNewRecordToLog(Me.uiText.GetUniversalText("CALPROCEDURE", "Procedure"), _
                        Me.ObjectKeyFieldValue(New CalProcedure("", procCode), Me.DataConnection), _
                        Me.uiText.GetUniversalText("MODIFIED", "Modified"), _
                        ActionNotes.Modified, _
                        String.Empty, String.Empty, _
                        Me.uiText.GetUniversalText("Error_Resolution", "Error Resolution") & " " & (iIndex + 1).ToString, _
                        If(alOldRejectScaleErrorsRes(iIndex) Is Nothing, "", Me.GetFriendlyErrorResolution(CInt(alOldRejectScaleErrorsRes(iIndex)))), _
                        If(alResolutions(iIndex) Is Nothing, "", Me.GetFriendlyErrorResolution(CInt(alResolutions(iIndex)))))
                  End If
               End If
            Next
         End If
      End If
   End Sub

   ''' <summary>
   ''' Treats two Nothings as equal and one Nothing as a difference. Otherwise it compares the
   ''' ToString texts, so a stored 0.5 and a computed 0.5 are equal when both print as "0.5".
   ''' </summary>
   Private Function MpeDiffers(ByVal oldValue As Object, ByVal newValue As Object) As Boolean
      Dim bDiffers As Boolean = False
      If oldValue Is Nothing AndAlso newValue Is Nothing = False Then
         bDiffers = True
      ElseIf oldValue Is Nothing = False AndAlso newValue Is Nothing Then
         bDiffers = True
      ElseIf oldValue Is Nothing = False AndAlso newValue Is Nothing = False Then
         If oldValue.ToString <> newValue.ToString Then
            bDiffers = True
         End If
      End If
      Return bDiffers
   End Function

   ''' <summary>
   ''' Turns a resolution into its step size: n maps to 10 to the power of minus n, for n from -2 to
   ''' 6. For example, -1 gives "10" and 3 gives "0.001". Any other value, including
   ''' Integer.MinValue, gives an empty string.
   ''' </summary>
   Private Function GetFriendlyErrorResolution(ByVal resolution As Integer) As String
      Select Case resolution
         Case -2
            Return "100"
         Case -1
            Return "10"
         Case 0
            Return "1"
         Case 1
            Return "0.1"
         Case 2
            Return "0.01"
         Case 3
            Return "0.001"
         Case 4
            Return "0.0001"
         Case 5
            Return "0.00001"
         Case 6
            Return "0.000001"
         Case Else
            Return ""
      End Select
   End Function


   ''' <summary>
   ''' Returns the limit as text: the chosen division multiplied by errorLimit, and doubled when
   ''' serviceErrors is True. With several intervals, the highest interval k whose start
   ''' scaleRange(k) lies below classLimit times division k-1 is chosen. For example, with two
   ''' intervals, e = {0.1, 0.2}, scaleRange(1) = 30 and classLimit 500: 500 × 0.1 = 50 &gt; 30, so
   ''' 0.2 × errorLimit is used. SetErrorLimitsToProcedure calls it only with scaleIntervals = 1.
   ''' </summary>
   Private Function GetRejectLimit(ByVal classLimit As Double, ByVal errorLimit As Double, _
         ByVal e As ArrayList, ByVal scaleRange As ArrayList, ByVal scaleIntervals As Integer, _
         ByVal serviceErrors As Boolean) As String

      ' The factor is an Integer, so the service flag can only double the limit, never scale it by
      ' another amount.
      Dim iSvcFactor As Integer = 1   'by default is 1
      If serviceErrors = True Then
         iSvcFactor = 2
      End If
      ' With one interval, classLimit plays no part; the first division alone sets the limit.
      If scaleIntervals = 1 Then
         If e(0) Is System.DBNull.Value = False Then
            Return (CDbl(e(0)) * errorLimit * iSvcFactor).ToString
         Else
            Return "0"
         End If
      ElseIf scaleIntervals = 2 Then
         ' All three values in the test must be present. When any is DBNull, the code falls back
         ' to the lower interval instead of failing.
         If e(0) Is System.DBNull.Value = False AndAlso scaleRange(1) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
            If e(1) Is System.DBNull.Value = False Then
               Return (CDbl(e(1)) * errorLimit * iSvcFactor).ToString
            Else
               Return "0"
            End If
         Else
            If e(0) Is System.DBNull.Value = False Then
               Return (CDbl(e(0)) * errorLimit * iSvcFactor).ToString
            Else
               Return "0"
            End If
         End If
      ElseIf scaleIntervals = 3 Then
         ' Intervals are tested from the highest down, and the first one whose start is exceeded
         ' wins. scaleRange(0) is never consulted.
         If e(1) Is System.DBNull.Value = False AndAlso scaleRange(2) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(1)) > CDbl(scaleRange(2)) Then
            If e(2) Is System.DBNull.Value = False Then
               Return (CDbl(e(2)) * errorLimit * iSvcFactor).ToString
            Else
               Return "0"
            End If
         Else
            If e(0) Is System.DBNull.Value = False AndAlso scaleRange(1) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
               If e(1) Is System.DBNull.Value = False Then
                  Return (CDbl(e(1)) * errorLimit * iSvcFactor).ToString
               Else
                  Return "0"
               End If
            Else
               If e(0) Is System.DBNull.Value = False Then
                  Return (CDbl(e(0)) * errorLimit * iSvcFactor).ToString
               Else
                  Return "0"
               End If
            End If
         End If
      ElseIf scaleIntervals = 4 Then
         ' Four intervals test the starts at indexes 3, 2 and 1 in turn, falling back to division
         ' 1 when none is exceeded.
         If e(2) Is System.DBNull.Value = False AndAlso scaleRange(3) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(2)) > CDbl(scaleRange(3)) Then
            If e(3) Is System.DBNull.Value = False Then
               Return (CDbl(e(3)) * errorLimit * iSvcFactor).ToString
            Else
               Return "0"
            End If
         ElseIf e(1) Is System.DBNull.Value = False AndAlso scaleRange(2) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(1)) > CDbl(scaleRange(2)) Then
            If e(2) Is System.DBNull.Value = False Then
               Return (CDbl(e(2)) * errorLimit * iSvcFactor).ToString
            Else
               Return "0"
            End If
         ElseIf e(0) Is System.DBNull.Value = False AndAlso scaleRange(1) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
            If e(1) Is System.DBNull.Value = False Then
               Return (CDbl(e(1)) * errorLimit * iSvcFactor).ToString
            Else
               Return "0"
            End If
         Else
            If e(0) Is System.DBNull.Value = False Then
               Return (CDbl(e(0)) * errorLimit * iSvcFactor).ToString
            Else
               Return "0"
            End If
         End If
      Else
         ' Interval counts other than 1 to 4, including 0, give "0". In the single-interval path,
         ' this is what the caller parses.
         Return "0"
      End If
   End Function


   ''' <summary>
   ''' Picks the division with the same interval rule as GetRejectLimit and returns classLimit times
   ''' that division as text. For example, classLimit 500 with a chosen division of 0.5 gives "250".
   ''' A DBNull division or an unsupported interval count gives "0".
   ''' </summary>
   Private Function GetScaleErrorRange(ByVal classLimit As Double, ByVal e As ArrayList, ByVal scaleRange As ArrayList, ByVal scaleIntervals As Integer) As String
      If scaleIntervals = 1 Then
         If e(0) Is System.DBNull.Value = False Then
            Return (classLimit * CDbl(e(0))).ToString
         Else
            Return "0"
         End If
      ElseIf scaleIntervals = 2 Then
         ' This test must stay identical to the one in GetRejectLimit. Otherwise a range slot and
         ' its limit slot could be taken from different intervals.
         If e(0) Is System.DBNull.Value = False AndAlso scaleRange(1) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
            If e(1) Is System.DBNull.Value = False Then
               Return (classLimit * CDbl(e(1))).ToString
            Else
               Return "0"
            End If
         Else
            If e(0) Is System.DBNull.Value = False Then
               Return (classLimit * CDbl(e(0))).ToString
            Else
               Return "0"
            End If
         End If
      ElseIf scaleIntervals = 3 Then
         If e(1) Is System.DBNull.Value = False AndAlso scaleRange(2) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(1)) > CDbl(scaleRange(2)) Then
            If e(2) Is System.DBNull.Value = False Then
               Return (classLimit * CDbl(e(2))).ToString
            Else
               Return "0"
            End If
         ElseIf e(0) Is System.DBNull.Value = False AndAlso scaleRange(1) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
            If e(1) Is System.DBNull.Value = False Then
               Return (classLimit * CDbl(e(1))).ToString
            Else
               Return "0"
            End If
         Else
            If e(0) Is System.DBNull.Value = False Then
               Return (classLimit * CDbl(e(0))).ToString
            Else
               Return "0"
            End If
         End If
      ElseIf scaleIntervals = 4 Then
         If e(2) Is System.DBNull.Value = False AndAlso scaleRange(3) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(2)) > CDbl(scaleRange(3)) Then
            If e(3) Is System.DBNull.Value = False Then
               Return (classLimit * CDbl(e(3))).ToString
            Else
               Return "0"
            End If
         ElseIf e(1) Is System.DBNull.Value = False AndAlso scaleRange(2) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(1)) > CDbl(scaleRange(2)) Then
            If e(2) Is System.DBNull.Value = False Then
               Return (classLimit * CDbl(e(2))).ToString
            Else
               Return "0"
            End If
         ElseIf e(0) Is System.DBNull.Value = False AndAlso scaleRange(1) Is System.DBNull.Value = False AndAlso classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
            If e(1) Is System.DBNull.Value = False Then
               Return (classLimit * CDbl(e(1))).ToString
            Else
               Return "0"
            End If
         Else
            If e(0) Is System.DBNull.Value = False Then
               Return (classLimit * CDbl(e(0))).ToString
            Else
               Return "0"
            End If
         End If
      Else
         Return "0"
      End If
   End Function

   ''' <summary>
   ''' Checks the user-defined points of a function: the first point must equal both minimums
   ''' exactly, the last must reach both maximums, and the outputs must never reverse direction. For
   ''' example, input 0 to 100 and output 4 to 20 with points (0,4), (50,12), (100,20) is valid,
   ''' while (0,4), (50,3), (100,20) is not. No points means valid, and any exception returns False.
   ''' </summary>
   Public Function IsTransferFunctionValid(ByVal bCheckDB As Boolean, ByVal funcCode As Integer, ByVal funcCoreData As ValleRo.BxData.FunctionCore) As Boolean
      Dim drUserDefPoints As System.Data.IDataReader = Nothing
      Dim bIsValid As Boolean = False
      Dim alF1Points As ArrayList
      Try
         Dim bIncreasingInput As Boolean = True
         Dim bIncreasingOutput As Boolean = True
         ' Min greater than Max marks a falling span. The direction decides the sort order and
         ' which bound the last point must reach.
         If funcCoreData.Input.Min > funcCoreData.Input.Max Then
            bIncreasingInput = False
         End If
         If funcCoreData.Output.Min > funcCoreData.Output.Max Then
            bIncreasingOutput = False
         End If
         ' Parameter values are cleared first, because the command object and its parameters
         ' persist between calls on the same instance.
         AldeNex.Helpers.ClearParameters(Me.cmdGetUserDefinedPoints.Parameters)
         ' The Contains check keeps " DESC" from being added twice when two falling-input calls
         ' follow each other.
         If bIncreasingInput = False AndAlso Me.cmdGetUserDefinedPoints.CommandText.Contains(" DESC") = False Then
            Me.cmdGetUserDefinedPoints.CommandText &= " DESC"
         ElseIf bIncreasingInput = True AndAlso Me.cmdGetUserDefinedPoints.CommandText.Contains(" DESC") Then
            ' Removing the last five characters strips exactly " DESC", which was appended at the
            ' end of the text.
            Me.cmdGetUserDefinedPoints.CommandText = Me.cmdGetUserDefinedPoints.CommandText.Remove(Me.cmdGetUserDefinedPoints.CommandText.Length - 5)
         End If
         Me.cmdGetUserDefinedPoints.Connection = Me.DataConnection.DbConnection
         Me.cmdGetUserDefinedPoints.Transaction = Me.DataConnection.DbTransaction
         Me.cmdGetUserDefinedPoints.Parameters("FUNCCODE").Value = funcCode
         drUserDefPoints = Me.cmdGetUserDefinedPoints.ExecuteReader(CommandBehavior.SingleResult)
         alF1Points = New ArrayList
         While drUserDefPoints.Read
            ' When bCheckDB is set, reading stops at the first row whose transfer type is not
            ' linear. Points read before it are still checked, so a non-linear first row leaves no
            ' points and the result is True.
            If bCheckDB AndAlso CInt(drUserDefPoints("TRANSFCODE")) <> ValtaRa.Constants.TrFunTypes.Linear Then
               Exit While
            End If
            Dim onePoint As New ValtaRa.ResultPointXmtr
            onePoint.InputVar = New ValtaRa.Variable
            onePoint.InputVar.Value = New TalbedexAppData.Value(CDbl(drUserDefPoints("INPUTVALUE")), TalbedexAppData.Value.UseAwayFromZeroRounding)
            onePoint.OutputVar = New ValtaRa.Variable
            onePoint.OutputVar.Value = New TalbedexAppData.Value(CDbl(drUserDefPoints("OUTPUTVALUE")), TalbedexAppData.Value.UseAwayFromZeroRounding)

            alF1Points.Add(onePoint)
         End While
         drUserDefPoints.Close()
         ' Endpoints are compared exactly, with no tolerance. For a rising input, a last input of
         ' 99.9 against a maximum of 100 returns False.
         If alF1Points.Count > 0 Then
            If CType(alF1Points(0), TalbedexAppData.ResultPointXmtr).InputVar.Value.Reading <> funcCoreData.Input.Min OrElse _
                  CType(alF1Points(0), TalbedexAppData.ResultPointXmtr).OutputVar.Value.Reading <> funcCoreData.Output.Min OrElse _
                  (bIncreasingInput AndAlso CType(alF1Points(alF1Points.Count - 1), TalbedexAppData.ResultPointXmtr).InputVar.Value.Reading < funcCoreData.Input.Max) OrElse _
                  (bIncreasingInput = False AndAlso CType(alF1Points(alF1Points.Count - 1), TalbedexAppData.ResultPointXmtr).InputVar.Value.Reading > funcCoreData.Input.Max) OrElse _
                  (bIncreasingOutput AndAlso CType(alF1Points(alF1Points.Count - 1), TalbedexAppData.ResultPointXmtr).OutputVar.Value.Reading < funcCoreData.Output.Max) OrElse _
                  (bIncreasingOutput = False AndAlso CType(alF1Points(alF1Points.Count - 1), TalbedexAppData.ResultPointXmtr).OutputVar.Value.Reading > funcCoreData.Output.Max) Then
               Return False
            End If
         End If
         Dim pointNotMonotonous As Boolean = False
         If alF1Points.Count > 0 Then
            ' Equal neighbouring outputs are allowed. Only a step against the output direction
            ' counts as a break.
            If alF1Points.Count >= 2 Then
               For iIndex As Integer = 1 To alF1Points.Count - 1 Step 1
                  If (bIncreasingOutput AndAlso CType(alF1Points(iIndex), TalbedexAppData.ResultPointXmtr).OutputVar.Value.Reading < CType(alF1Points(iIndex - 1), TalbedexAppData.ResultPointXmtr).OutputVar.Value.Reading) _
                        OrElse (bIncreasingOutput = False AndAlso CType(alF1Points(iIndex), TalbedexAppData.ResultPointXmtr).OutputVar.Value.Reading > CType(alF1Points(iIndex - 1), TalbedexAppData.ResultPointXmtr).OutputVar.Value.Reading) Then
                     pointNotMonotonous = True
                     Exit For
                  End If
               Next
            End If
            bIsValid = (pointNotMonotonous = False)
         Else
            ' An empty point list counts as valid.
            bIsValid = True
         End If
         Return bIsValid
      Catch exnull As Exception
         ' bIsValid is still False whenever an exception occurs before the final assignment, so
         ' errors report the function as invalid.
         Return bIsValid
      Finally
         If Not drUserDefPoints Is Nothing Then
            drUserDefPoints.Close()
         End If
      End Try
   End Function

End Class
