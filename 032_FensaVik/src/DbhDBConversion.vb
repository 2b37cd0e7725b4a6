Imports AldeNex, System.Text, ValtaRa, System.ComponentModel, ValleRo, System.Globalization
Imports ValtaRa.CalProcJudgementSpec

Partial Public Class DbhDBConversion
  Inherits DbhBase

#Region "Members"
  Private _getCalibratorList As GetCalibratorList
  Private _readFunctionBaseData As ReadFunctionBaseData
  Private _getEntities As GetEntities
  Private _readFunctionAditionalData As ReadFunctionAditionalData
  Private _saveAverageResult As SaveAverageResult
  Private _getMeasUnitData As GetMeasUnitData
  Private _convertWoStructure As ConvertWoStructureForELVILIX
  Private _getConnectionString As GetConnectionString
  Private _updateProgressBar As updateProgressBar

  Private _isLightVersion As Boolean
  Private _transaction As OleDb.OleDbTransaction
  Protected WithEvents cmdSelectEntityHistoryResolution As System.Data.OleDb.OleDbCommand
  ''' <summary>
  ''' Adds a REPORTLAYOUT row with REMOVED always written as 0; the four parameters bind by position
  ''' to the four ? marks, so their order must stay LAYOUTDATA, REPORTTYPECODE, NAME, DESCRIPTION.
  ''' </summary>
  Protected WithEvents cmdAddReport As System.Data.OleDb.OleDbCommand
  Private uiText As IUIText
#End Region 'Members 

#Region " Create Component Designer generated code "

  ''' <summary>
  ''' Chaining to New() first means every command already exists and is bound to OleDbConnection1
  ''' before the connection object and text source are stored.
  ''' </summary>
  Public Sub New(ByVal dataConnection As IDataConnection, ByVal uiText As IUIText)

    ' The designer setup runs before the connection and text source are stored.
    Me.New()
    Me.DataConnection = dataConnection
    Me.uiText = uiText
  End Sub

  Public Sub New(ByVal Container As System.ComponentModel.IContainer)
    ' Adding this component to the container makes the container dispose it along with itself.
    MyClass.New()

    'Required for Windows.Forms Class Composition Designer support
    Container.Add(Me)
  End Sub

  ''' <summary>
  ''' Every command field is created and wired to OleDbConnection1 here, and the other constructors
  ''' reach this through chaining.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'This call is required by the Component Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call

  End Sub

  'Component overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    ' When disposing is False the call comes from finalization, so managed objects such as
    ' components are left alone.
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Component Designer
  Private components As IContainer

  'NOTE: The following procedure is required by the Component Designer
  'It can be modified using the Component Designer.  Do not modify it
  'using the code editor.
  Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
  Protected WithEvents cmdGetRepeatCodes As System.Data.OleDb.OleDbCommand
  Protected WithEvents cmdSelectRegularResultPoint As System.Data.OleDb.OleDbCommand
  Protected WithEvents cmdSelectSwitchResultPoint As System.Data.OleDb.OleDbCommand
  Protected WithEvents cmdSelectEntitiesHistory As System.Data.OleDb.OleDbCommand
  Protected WithEvents cmdSelectFuncHistory As System.Data.OleDb.OleDbCommand
  ''' <summary>
  ''' Finds the event a repeat belongs to by joining CALREPEATHISTORY to EVENTHISTORY on EVENTCODE
  ''' and filtering on the repeat's CODE.
  ''' </summary>
  Protected WithEvents cmdGetEventCode As System.Data.OleDb.OleDbCommand
  ''' <summary>
  ''' The CODE key parameter binds to the original row version, so an adapter update finds the row
  ''' by the key it was loaded with, even if CODE was edited.
  ''' </summary>
  Protected WithEvents cmdUpdateRegResPoint As System.Data.OleDb.OleDbCommand
  ''' <summary>
  ''' OLE DB matches parameters to ? marks by position, so the four SET values come first and CODE,
  ''' bound to the original row version, comes last, as in the SQL text.
  ''' </summary>
  Protected WithEvents cmdUpdateSWResPoint As System.Data.OleDb.OleDbCommand
  Protected WithEvents cmdGetETModules As System.Data.OleDb.OleDbCommand
  ''' <summary>
  ''' Reads every EVENTCODE in EVENTHISTORY with no filter.
  ''' </summary>
  Protected WithEvents cmdGetEventCodes As System.Data.OleDb.OleDbCommand
  Protected WithEvents cmdGetEventRepeats As System.Data.OleDb.OleDbCommand
  ''' <summary>
  ''' The same position rule holds here: EXPANDEDUNCERTAINTY first, then the original CODE.
  ''' </summary>
  Protected WithEvents cmdUpdateRegularExpandedUncertainty As System.Data.OleDb.OleDbCommand
  ''' <summary>
  ''' Reads the error type, rejection flags, scalability and switch set and reset error direction
  ''' codes stored for one EVENTCODE.
  ''' </summary>
  Protected WithEvents cmdSelectProcedureHistory As System.Data.OleDb.OleDbCommand
  Protected WithEvents cmdUpdateSwitchExpandedUncertainty As System.Data.OleDb.OleDbCommand
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(DbhDBConversion))
    Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
    Me.cmdGetRepeatCodes = New System.Data.OleDb.OleDbCommand
    Me.cmdSelectRegularResultPoint = New System.Data.OleDb.OleDbCommand
    Me.cmdSelectSwitchResultPoint = New System.Data.OleDb.OleDbCommand
    Me.cmdSelectEntitiesHistory = New System.Data.OleDb.OleDbCommand
    Me.cmdSelectFuncHistory = New System.Data.OleDb.OleDbCommand
    Me.cmdGetEventCode = New System.Data.OleDb.OleDbCommand
    Me.cmdUpdateRegResPoint = New System.Data.OleDb.OleDbCommand
    Me.cmdUpdateSWResPoint = New System.Data.OleDb.OleDbCommand
    Me.cmdGetETModules = New System.Data.OleDb.OleDbCommand
    Me.cmdGetEventCodes = New System.Data.OleDb.OleDbCommand
    Me.cmdGetEventRepeats = New System.Data.OleDb.OleDbCommand
    Me.cmdUpdateRegularExpandedUncertainty = New System.Data.OleDb.OleDbCommand
    Me.cmdSelectProcedureHistory = New System.Data.OleDb.OleDbCommand
    Me.cmdUpdateSwitchExpandedUncertainty = New System.Data.OleDb.OleDbCommand
    Me.cmdSelectEntityHistoryResolution = New System.Data.OleDb.OleDbCommand
    Me.cmdAddReport = New System.Data.OleDb.OleDbCommand
    '
    'OleDbConnection1
    '
    Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI.1;Data Source=dbhost.example\CMXSQLEXPRESS;Persist Security Info=True;P" &
  "assword=<password>;User ID=appuser;Initial Catalog=MC6testdb"
    '
    'cmdGetRepeatCodes
    '
    Me.cmdGetRepeatCodes.CommandText = resources.GetString("cmdGetRepeatCodes.CommandText")
    Me.cmdGetRepeatCodes.Connection = Me.OleDbConnection1
    Me.cmdGetRepeatCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCLASSCODE")})
    '
    'cmdSelectRegularResultPoint
    '
    Me.cmdSelectRegularResultPoint.CommandText = resources.GetString("cmdSelectRegularResultPoint.CommandText")
    Me.cmdSelectRegularResultPoint.Connection = Me.OleDbConnection1
    Me.cmdSelectRegularResultPoint.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATCODE")})
    '
    'cmdSelectSwitchResultPoint
    '
    Me.cmdSelectSwitchResultPoint.CommandText = resources.GetString("cmdSelectSwitchResultPoint.CommandText")
    Me.cmdSelectSwitchResultPoint.Connection = Me.OleDbConnection1
    Me.cmdSelectSwitchResultPoint.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATCODE")})
    '
    'cmdSelectEntitiesHistory
    '
    Me.cmdSelectEntitiesHistory.CommandText = resources.GetString("cmdSelectEntitiesHistory.CommandText")
    Me.cmdSelectEntitiesHistory.Connection = Me.OleDbConnection1
    Me.cmdSelectEntitiesHistory.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
    '
    'cmdSelectFuncHistory
    '
    Me.cmdSelectFuncHistory.CommandText = resources.GetString("cmdSelectFuncHistory.CommandText")
    Me.cmdSelectFuncHistory.Connection = Me.OleDbConnection1
    Me.cmdSelectFuncHistory.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
    '
    'cmdGetEventCode
    '
    Me.cmdGetEventCode.CommandText = "SELECT EVENTHISTORY.EVENTCODE FROM CALREPEATHISTORY INNER JOIN EVENTHISTORY ON CA" &
  "LREPEATHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE =" &
  " ?)"
    Me.cmdGetEventCode.Connection = Me.OleDbConnection1
    Me.cmdGetEventCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
    '
    'cmdUpdateRegResPoint
    '
    Me.cmdUpdateRegResPoint.CommandText = "UPDATE REGULARRESULTPOINT SET IUNCERT = ?, OUNCERT = ?, TOTALUNCERT = ?, ABSOLUTE" &
  "ERROR = ? WHERE (CODE = ?)"
    Me.cmdUpdateRegResPoint.Connection = Me.OleDbConnection1
    Me.cmdUpdateRegResPoint.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("IUNCERT", System.Data.OleDb.OleDbType.[Double], 8, "IUNCERT"), New System.Data.OleDb.OleDbParameter("OUNCERT", System.Data.OleDb.OleDbType.[Double], 8, "OUNCERT"), New System.Data.OleDb.OleDbParameter("TOTALUNCERT", System.Data.OleDb.OleDbType.[Double], 8, "TOTALUNCERT"), New System.Data.OleDb.OleDbParameter("ABSOLUTEERROR", System.Data.OleDb.OleDbType.[Double], 8, "ABSOLUTEERROR"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
    '
    'cmdUpdateSWResPoint
    '
    Me.cmdUpdateSWResPoint.CommandText = "UPDATE SWITCHRESULTPOINT SET SETUNCERT = ?, RESETUNCERT = ?, ABSOLUTESETERROR = " &
  "?, ABSOLUTERESETERROR = ? WHERE (CODE = ?)"
    Me.cmdUpdateSWResPoint.Connection = Me.OleDbConnection1
    Me.cmdUpdateSWResPoint.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("SETUNCERT", System.Data.OleDb.OleDbType.[Double], 8, "SETUNCERT"), New System.Data.OleDb.OleDbParameter("RESETUNCERT", System.Data.OleDb.OleDbType.[Double], 8, "RESETUNCERT"), New System.Data.OleDb.OleDbParameter("ABSOLUTESETERROR", System.Data.OleDb.OleDbType.[Double], 8, "ABSOLUTESETERROR"), New System.Data.OleDb.OleDbParameter("ABSOLUTERESETERROR", System.Data.OleDb.OleDbType.[Double], 8, "ABSOLUTERESETERROR"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
    '
    'cmdGetETModules
    '
    Me.cmdGetETModules.CommandText = "SELECT CODE FROM CALMODULE WHERE (MODMODELCODE = - 500) OR (MODMODELCODE = - 700)" &
  " OR (MODMODELCODE = - 800)"
    Me.cmdGetETModules.Connection = Me.OleDbConnection1
    '
    'cmdGetEventCodes
    '
    Me.cmdGetEventCodes.CommandText = "SELECT EVENTCODE FROM EVENTHISTORY"
    Me.cmdGetEventCodes.Connection = Me.OleDbConnection1
    '
    'cmdGetEventRepeats
    '
    Me.cmdGetEventRepeats.CommandText = resources.GetString("cmdGetEventRepeats.CommandText")
    Me.cmdGetEventRepeats.Connection = Me.OleDbConnection1
    Me.cmdGetEventRepeats.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
    '
    'cmdUpdateRegularExpandedUncertainty
    '
    Me.cmdUpdateRegularExpandedUncertainty.CommandText = "UPDATE REGULARRESULTPOINT SET EXPANDEDUNCERTAINTY = ? WHERE (CODE = ?)"
    Me.cmdUpdateRegularExpandedUncertainty.Connection = Me.OleDbConnection1
    Me.cmdUpdateRegularExpandedUncertainty.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EXPANDEDUNCERTAINTY", System.Data.OleDb.OleDbType.[Double], 8, "EXPANDEDUNCERTAINTY"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
    '
    'cmdSelectProcedureHistory
    '
    Me.cmdSelectProcedureHistory.CommandText = "SELECT ERRORTYPECODE AS ERRORTYPECODE, REJECTIFBASEERROR, REJECTIFRELATIVEERROR, " &
  "SCALABILITYCODE, SWSETERRDIRCODE, SWRESETERRDIRCODE FROM CALPROCEDUREHISTORY WHE" &
  "RE (EVENTCODE = ?)"
    Me.cmdSelectProcedureHistory.Connection = Me.OleDbConnection1
    Me.cmdSelectProcedureHistory.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
    '
    'cmdUpdateSwitchExpandedUncertainty
    '
    Me.cmdUpdateSwitchExpandedUncertainty.CommandText = "UPDATE SWITCHRESULTPOINT SET SETEXPANDEDUNCERTAINTY = ?, RESETEXPANDEDUNCERTAINTY" &
  " = ? WHERE (CODE = ?)"
    Me.cmdUpdateSwitchExpandedUncertainty.Connection = Me.OleDbConnection1
    Me.cmdUpdateSwitchExpandedUncertainty.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("SETEXPANDEDUNCERTAINTY", System.Data.OleDb.OleDbType.[Double], 8, "SETEXPANDEDUNCERTAINTY"), New System.Data.OleDb.OleDbParameter("RESETEXPANDEDUNCERTAINTY", System.Data.OleDb.OleDbType.[Double], 8, "RESETEXPANDEDUNCERTAINTY"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
    '
    'cmdSelectEntityHistoryResolution
    '
    Me.cmdSelectEntityHistoryResolution.CommandText = resources.GetString("cmdSelectEntityHistoryResolution.CommandText")
    Me.cmdSelectEntityHistoryResolution.Connection = Me.OleDbConnection1
    '
    'cmdAddReport
    '
    Me.cmdAddReport.CommandText = "INSERT INTO REPORTLAYOUT (LAYOUTDATA, REPORTTYPECODE, NAME, DESCRIPTION, REMO" &
  "VED) VALUES (?, ?, ?, ?, 0)"
    Me.cmdAddReport.Connection = Me.OleDbConnection1
    Me.cmdAddReport.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("LAYOUTDATA", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "LAYOUTDATA"), New System.Data.OleDb.OleDbParameter("REPORTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPORTTYPECODE"), New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"), New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 256, "DESCRIPTION")})

  End Sub

#End Region 'Component Designer generated code

  ''' <summary>
  ''' Returns 0 when the INFO version equals requiredVersion, DB_LOWER_VERSION when it sorts below
  ''' it, DB_HIGHER_VERSION when it sorts above it, and DB_FALSE when INFO has no row. Only the
  ''' first row is read.
  ''' </summary>
  Public Function IsCorrectDbVersion(ByVal requiredVersion As String, ByVal session As IDataConnection) As Integer

    Dim dbResult As Integer
    Dim dr As IDataReader
    Dim _dbCommand As IDbCommand = Nothing
    Dim sb As StringBuilder

    ' Stays DB_FALSE when INFO has no row, because none of the branches below runs.
    dbResult = CalDataBooleanEnum.DB_FALSE

    Try

      sb = New StringBuilder
      sb.Append(" SELECT VERSION FROM INFO")
      ' The session's transaction is passed because OLE DB will not run a command on a
      ' connection with a pending transaction unless the command is enlisted in it.
      _dbCommand = New OleDb.OleDbCommand(sb.ToString, session.DbConnection, session.DbTransaction)
      dr = _dbCommand.ExecuteReader(CommandBehavior.SingleResult)
      If dr.Read Then
        ' Example: with requiredVersion "5.0" and a stored "5.0" the result is 0; any other stored
        ' text falls through to the two ordering tests.
        If dr.Item("VERSION").ToString = requiredVersion Then
          dbResult = 0
        ElseIf dr.Item("VERSION").ToString < requiredVersion Then
          dbResult = CalDataBooleanEnum.DB_LOWER_VERSION
        ElseIf dr.Item("VERSION").ToString > requiredVersion Then
          dbResult = CalDataBooleanEnum.DB_HIGHER_VERSION
        End If
      End If
      ' The reader is closed before the Finally block disposes its command; there is no Catch, so
      ' errors reach the caller.
      dr.Close()

    Finally
      _dbCommand.Dispose()
    End Try
    Return dbResult

  End Function

  ''' <summary>
  ''' Returns Nothing when INFO has no row, and only the first row is read. Errors are passed on
  ''' to the caller.
  ''' </summary>
  Public Function GetCurrentVersion(ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction) As String
    Dim reader As IDataReader
    Dim version As String = Nothing
    Dim command As IDbCommand = Nothing
    Dim sb As New StringBuilder
    Try
      sb.Length = 0
      sb.Append(" SELECT VERSION FROM INFO")

      ' The transaction is passed for the same reason as in IsCorrectDbVersion, so the call works
      ' while the caller's transaction is open.
      command = New OleDb.OleDbCommand(sb.ToString, connection, transaction)
      reader = command.ExecuteReader(CommandBehavior.SingleResult)
      If reader.Read Then
        version = reader.Item("VERSION").ToString
      End If
      reader.Close()
    Catch ex As Exception
      ' A bare Throw keeps the original stack trace.
      Throw
    Finally
      command.Dispose()
    End Try
    ' Returns the text just as ToString gives it, without trimming and without checking it against
    ' any required version.
    Return version
  End Function

#Region " External program calls "

  Private _sFromVersion As String

#End Region 'External program calls 

  Private _sUserAppPath As String

  Private bAskForReportUpdate As Boolean = True

  ''' <summary>
  ''' Created with each instance and public, so callers read and change the very list this object
  ''' holds; arAddedReportList works the same way.
  ''' </summary>
  Public arUpdatedReportList As New ArrayList
  Public arAddedReportList As New ArrayList

  Private _errorResolutionsConverted As Boolean = False
End Class
