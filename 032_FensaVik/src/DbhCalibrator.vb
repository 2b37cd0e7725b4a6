Imports System.Text
Imports System.Text.RegularExpressions
Imports AldeNex
Imports ValtaRa
Imports ValleRo

''' <summary>
''' The delegate supplies the due-limit date for the DueLimitExceeded state. It is called while each
''' row is read, so it should return quickly.
''' </summary>
Public Delegate Function GetDueLimitDateDelegate() As DateTime

''' <summary>
''' The data-access methods for calibrators, modules, their models and ranges. Every command is
''' bound to DataConnection's live connection and transaction just before it runs.
''' </summary>
Public Class DbhCalibrator
    Inherits DbhBase

    ''' <summary>
    ''' Set only by the constructor that takes an IDataConnection. DeleteCalibrator and DeleteModule
    ''' read it after a hard or soft removal, so an instance built any other way writes no audit
    ''' records.
    ''' </summary>
    Private auditTrailLog As ValleRo.AuditTrail.IAuditTrailEmbedder
    ''' <summary>
    ''' DeleteCalibrator uses it to look up the refusal text under the key
    ''' err_calibrator_deletion_failed. When it is Nothing, the built-in English sentence is used
    ''' instead, so the message still has text.
    ''' </summary>
    Private uiText As ValleRo.IUIText
    ''' <summary>
    ''' CreateCalibratorByReader and CreateCalibratorModuleByReader invoke it while each row is
    ''' read. In the calibrator version the two date tests are joined by a non-short-circuit Or, so
    ''' one row can call it twice.
    ''' </summary>
    Private getCalibratorDueLimitDate As GetDueLimitDateDelegate
    ''' <summary>
    ''' The wrapper built from an external connection and transaction is kept here. The same object
    ''' is also assigned to DataConnection, which is where the instance methods read DbConnection
    ''' and DbTransaction.
    ''' </summary>
    Private _newConnectionPack As LocalConnectionSubstitute

#Region " Code to support the settings of an external connection"
    ''' <summary>
    ''' uiText supplies the deletion-refused message. auditTrailLog may be Nothing, which skips the
    ''' deletion log. A Nothing delegate skips the due-limit check.
    ''' </summary>
    Public Sub New(ByVal dataConnection As IDataConnection, ByVal uiText As IUIText, ByVal auditTrailLog As AuditTrail.IAuditTrailEmbedder, ByVal getCalibratorDueLimitDate As GetDueLimitDateDelegate)
        ' Chaining to the parameterless constructor runs InitializeComponent first. The designer
        ' commands therefore exist before the dependencies are stored and before any data method
        ' can touch them.
        MyClass.New()
        ' The instance methods read DbConnection and DbTransaction from this object on each call
        ' rather than caching them. Whatever they return at call time is what the designer
        ' commands get bound to.
        Me.DataConnection = dataConnection
        Me.auditTrailLog = auditTrailLog
        Me.uiText = uiText
        Me.getCalibratorDueLimitDate = getCalibratorDueLimitDate
    End Sub
    'constructor to support the settings of an external connection
    Public Sub New(ByVal cn As OleDb.OleDbConnection, ByVal transaction As System.Data.OleDb.OleDbTransaction)
        ' Built this way, auditTrailLog and the due-limit delegate stay Nothing, so deletions are
        ' not logged and DueLimitExceeded is never set.
        MyClass.New()
        ' The caller's connection and transaction are wrapped so they can be reached through
        ' DataConnection. Every method of this instance then runs its SQL on that connection,
        ' inside that transaction.
        _newConnectionPack = New LocalConnectionSubstitute(cn, transaction)
        ' From here on, DataConnection.DbConnection and DataConnection.DbTransaction come from the
        ' wrapper built on the line above.
        Me.DataConnection = _newConnectionPack
    End Sub
#End Region

    ''' <summary>
    ''' This designer constructor sets no DataConnection. One must be assigned before any instance
    ''' data method runs, because they all dereference it.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        ' Adding the component to the container lets the container dispose it together with its
        ' other members.
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Every other constructor chains here, so InitializeComponent runs exactly once per instance,
    ''' before any field set by the chaining constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Component Designer.
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on explicit disposal. When disposing is False they
        ' are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                ' components holds whatever the designer registered, which is not the OleDb
                ' commands themselves.
                components.Dispose()
            End If
        End If
        ' The base Dispose runs on both paths, after the component list has been handled.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer.
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' The designer binds these commands to OleDbConnection1. Each method rebinds Connection and
    ''' Transaction before executing.
    ''' </summary>
    Protected WithEvents cmdGetCalibratorModelList As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCalibratorModelListByManuf As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCalModuleModelListByManuf As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Its command text comes from resources and it takes no parameters.
    ''' </summary>
    Protected WithEvents cmdGetInUseCalibratorList As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleListByCalibrator As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetEXTModuleListByCalibrator As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCalibratorListByModule As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleRangeListByModule As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFreeModulesByCalibrator As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCompatibleCalibratorModel As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCalibratorModel As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCompatibleCalibModuleModel As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetAllCalibModuleModel As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleModelListByCalibratorModel As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Parameters are added as ENTITYROLECODE, then CODE. GetEntityCode fills them by name, but
    ''' OleDb binds them in this added order.
    ''' </summary>
    Protected WithEvents cmdGetEntityCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetInUseCalibratorModelList As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Four parameters are added in the order CODE, SERNO, MODELCODE1, MODELCODE2.
    ''' IsExistingCalibrator fills all four by name on each call.
    ''' </summary>
    Protected WithEvents cmdGetExistingCalibrator As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Unlike the calibrator command, MODELCODE2 here is declared as Variant with size 1024.
    ''' IsExistingCalibratorModule still assigns it the Integer module model code.
    ''' </summary>
    Protected WithEvents cmdGetExistingCalibratorModule As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCalibratorAccessibility As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' The INSERT takes CALIBRATORCODE and PGRPCODE as two positional placeholders, in that order.
    ''' Both save methods fill them by name before each execution.
    ''' </summary>
    Protected WithEvents cmdInsertCalibratorAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdClearCalibratorAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertModuleAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdClearModuleAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleAccessibility As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Its UPDATE writes NULL into CALIBRATORCODE for every CALMODULE row whose MODMODELCODE
    ''' matches the single parameter.
    ''' </summary>
    Protected WithEvents cmdUpdateIntToExtCalMod As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetExternal As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleType As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetIsScaleWithModRange As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' The UPDATE binds AUTOMATICSPECS first and CODE second, which matches the order of its two
    ''' placeholders.
    ''' </summary>
    Protected WithEvents cmdUpdateAutomaticSpecs As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetAutomaticSpecField As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetModRangeOwner As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetExistingCalibratorModelList As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Selects only MODEL for a module model code. The richer module-model lookup in GetModuleModel
    ''' goes through cmdGetModelOfModule instead.
    ''' </summary>
    Protected WithEvents cmdGetModuleModel As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetModelOfModule As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCalModel As System.Data.OleDb.OleDbCommand


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhCalibrator))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.cmdGetCalibratorModelList = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCalibratorModelListByManuf = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCalModuleModelListByManuf = New System.Data.OleDb.OleDbCommand
        Me.cmdGetInUseCalibratorList = New System.Data.OleDb.OleDbCommand
        Me.cmdGetModuleListByCalibrator = New System.Data.OleDb.OleDbCommand
        Me.cmdGetEXTModuleListByCalibrator = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCalibratorListByModule = New System.Data.OleDb.OleDbCommand
        Me.cmdGetModuleRangeListByModule = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFreeModulesByCalibrator = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCompatibleCalibratorModel = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCalibratorModel = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCompatibleCalibModuleModel = New System.Data.OleDb.OleDbCommand
        Me.cmdGetAllCalibModuleModel = New System.Data.OleDb.OleDbCommand
        Me.cmdGetModuleModelListByCalibratorModel = New System.Data.OleDb.OleDbCommand
        Me.cmdGetEntityCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetInUseCalibratorModelList = New System.Data.OleDb.OleDbCommand
        Me.cmdGetExistingCalibrator = New System.Data.OleDb.OleDbCommand
        Me.cmdGetExistingCalibratorModule = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCalibratorAccessibility = New System.Data.OleDb.OleDbCommand
        Me.cmdInsertCalibratorAccessibility = New System.Data.OleDb.OleDbCommand
        Me.cmdClearCalibratorAccessibility = New System.Data.OleDb.OleDbCommand
        Me.cmdGetModuleAccessibility = New System.Data.OleDb.OleDbCommand
        Me.cmdInsertModuleAccessibility = New System.Data.OleDb.OleDbCommand
        Me.cmdClearModuleAccessibility = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateIntToExtCalMod = New System.Data.OleDb.OleDbCommand
        Me.cmdGetExternal = New System.Data.OleDb.OleDbCommand
        Me.cmdGetModuleType = New System.Data.OleDb.OleDbCommand
        Me.cmdGetIsScaleWithModRange = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateAutomaticSpecs = New System.Data.OleDb.OleDbCommand
        Me.cmdGetAutomaticSpecField = New System.Data.OleDb.OleDbCommand
        Me.cmdGetModRangeOwner = New System.Data.OleDb.OleDbCommand
        Me.cmdGetExistingCalibratorModelList = New System.Data.OleDb.OleDbCommand
        Me.cmdGetModuleModel = New System.Data.OleDb.OleDbCommand
        Me.cmdGetModelOfModule = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCalModel = New System.Data.OleDb.OleDbCommand
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbhost.example\CMXSQLEXPRESS12;Integrated Security=SSPI;" & _
            "Initial Catalog=ELVILIX_Demo_Database"
        '
        'cmdGetCalibratorModelList
        '
        Me.cmdGetCalibratorModelList.CommandText = "SELECT     CODE, MODEL, DESCRIPTION, ISWEIGHTSET FROM CALMODEL WHERE   (REMOVED = 0) O" & _
            "RDER BY MODEL"
        Me.cmdGetCalibratorModelList.CommandTimeout = 10
        Me.cmdGetCalibratorModelList.Connection = Me.OleDbConnection1
        '
        'cmdGetCalibratorModelListByManuf
        '
        Me.cmdGetCalibratorModelListByManuf.CommandText = resources.GetString("cmdGetCalibratorModelListByManuf.CommandText")
        Me.cmdGetCalibratorModelListByManuf.CommandTimeout = 10
        Me.cmdGetCalibratorModelListByManuf.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorModelListByManuf.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetCalModuleModelListByManuf
        '
        Me.cmdGetCalModuleModelListByManuf.CommandText = resources.GetString("cmdGetCalModuleModelListByManuf.CommandText")
        Me.cmdGetCalModuleModelListByManuf.Connection = Me.OleDbConnection1
        Me.cmdGetCalModuleModelListByManuf.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetInUseCalibratorList
        '
        Me.cmdGetInUseCalibratorList.CommandText = resources.GetString("cmdGetInUseCalibratorList.CommandText")
        Me.cmdGetInUseCalibratorList.Connection = Me.OleDbConnection1
        '
        'cmdGetModuleListByCalibrator
        '
        Me.cmdGetModuleListByCalibrator.CommandText = resources.GetString("cmdGetModuleListByCalibrator.CommandText")
        Me.cmdGetModuleListByCalibrator.Connection = Me.OleDbConnection1
        Me.cmdGetModuleListByCalibrator.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"), New System.Data.OleDb.OleDbParameter("ISNEWEST", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISNEWEST"), New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE")})
        '
        'cmdGetEXTModuleListByCalibrator
        '
        Me.cmdGetEXTModuleListByCalibrator.CommandText = resources.GetString("cmdGetEXTModuleListByCalibrator.CommandText")
        Me.cmdGetEXTModuleListByCalibrator.Connection = Me.OleDbConnection1
        Me.cmdGetEXTModuleListByCalibrator.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetCalibratorListByModule
        '
        Me.cmdGetCalibratorListByModule.CommandText = resources.GetString("cmdGetCalibratorListByModule.CommandText")
        Me.cmdGetCalibratorListByModule.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorListByModule.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetModuleRangeListByModule
        '
        Me.cmdGetModuleRangeListByModule.CommandText = "SELECT CODE, RANGENAME FROM MODRANGE WHERE (CALMODULECODE = ?) ORDER BY RANGENAME"
        Me.cmdGetModuleRangeListByModule.Connection = Me.OleDbConnection1
        Me.cmdGetModuleRangeListByModule.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE")})
        '
        'cmdGetFreeModulesByCalibrator
        '
        Me.cmdGetFreeModulesByCalibrator.CommandText = resources.GetString("cmdGetFreeModulesByCalibrator.CommandText")
        Me.cmdGetFreeModulesByCalibrator.Connection = Me.OleDbConnection1
        Me.cmdGetFreeModulesByCalibrator.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetCompatibleCalibratorModel
        '
        Me.cmdGetCompatibleCalibratorModel.CommandText = resources.GetString("cmdGetCompatibleCalibratorModel.CommandText")
        Me.cmdGetCompatibleCalibratorModel.Connection = Me.OleDbConnection1
        Me.cmdGetCompatibleCalibratorModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODMODELCODE")})
        '
        'cmdGetCalibratorModel
        '
        Me.cmdGetCalibratorModel.CommandText = resources.GetString("cmdGetCalibratorModel.CommandText")
        Me.cmdGetCalibratorModel.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetCompatibleCalibModuleModel
        '
        Me.cmdGetCompatibleCalibModuleModel.CommandText = resources.GetString("cmdGetCompatibleCalibModuleModel.CommandText")
        Me.cmdGetCompatibleCalibModuleModel.Connection = Me.OleDbConnection1
        Me.cmdGetCompatibleCalibModuleModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE")})
        '
        'cmdGetAllCalibModuleModel
        '
        Me.cmdGetAllCalibModuleModel.CommandText = "SELECT CODE, MODEL, DESCRIPTION, TYPECODE, EXTERNALMODULE FROM MODULEMODEL WHERE " & _
            "(REMOVED = 0) ORDER BY MODEL"
        Me.cmdGetAllCalibModuleModel.Connection = Me.OleDbConnection1
        '
        'cmdGetModuleModelListByCalibratorModel
        '
        Me.cmdGetModuleModelListByCalibratorModel.CommandText = resources.GetString("cmdGetModuleModelListByCalibratorModel.CommandText")
        Me.cmdGetModuleModelListByCalibratorModel.Connection = Me.OleDbConnection1
        Me.cmdGetModuleModelListByCalibratorModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetEntityCode
        '
        Me.cmdGetEntityCode.CommandText = resources.GetString("cmdGetEntityCode.CommandText")
        Me.cmdGetEntityCode.Connection = Me.OleDbConnection1
        Me.cmdGetEntityCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetInUseCalibratorModelList
        '
        Me.cmdGetInUseCalibratorModelList.CommandText = resources.GetString("cmdGetInUseCalibratorModelList.CommandText")
        Me.cmdGetInUseCalibratorModelList.CommandTimeout = 10
        Me.cmdGetInUseCalibratorModelList.Connection = Me.OleDbConnection1
        '
        'cmdGetExistingCalibrator
        '
        Me.cmdGetExistingCalibrator.CommandText = resources.GetString("cmdGetExistingCalibrator.CommandText")
        Me.cmdGetExistingCalibrator.Connection = Me.OleDbConnection1
        Me.cmdGetExistingCalibrator.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"), New System.Data.OleDb.OleDbParameter("MODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4), New System.Data.OleDb.OleDbParameter("MODELCODE2", System.Data.OleDb.OleDbType.[Integer], 4)})
        '
        'cmdGetExistingCalibratorModule
        '
        Me.cmdGetExistingCalibratorModule.CommandText = resources.GetString("cmdGetExistingCalibratorModule.CommandText")
        Me.cmdGetExistingCalibratorModule.Connection = Me.OleDbConnection1
        Me.cmdGetExistingCalibratorModule.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"), New System.Data.OleDb.OleDbParameter("MODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4), New System.Data.OleDb.OleDbParameter("MODELCODE2", System.Data.OleDb.OleDbType.Variant, 1024)})
        '
        'cmdGetCalibratorAccessibility
        '
        Me.cmdGetCalibratorAccessibility.CommandText = resources.GetString("cmdGetCalibratorAccessibility.CommandText")
        Me.cmdGetCalibratorAccessibility.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE")})
        '
        'cmdInsertCalibratorAccessibility
        '
        Me.cmdInsertCalibratorAccessibility.CommandText = "INSERT INTO CALIBRATORACCESSIBILITY (CALIBRATORCODE, PGRPCODE) VALUES (?, ?)"
        Me.cmdInsertCalibratorAccessibility.Connection = Me.OleDbConnection1
        Me.cmdInsertCalibratorAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"), New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdClearCalibratorAccessibility
        '
        Me.cmdClearCalibratorAccessibility.CommandText = "DELETE FROM CALIBRATORACCESSIBILITY WHERE (CALIBRATORCODE = ?)"
        Me.cmdClearCalibratorAccessibility.Connection = Me.OleDbConnection1
        Me.cmdClearCalibratorAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetModuleAccessibility
        '
        Me.cmdGetModuleAccessibility.CommandText = resources.GetString("cmdGetModuleAccessibility.CommandText")
        Me.cmdGetModuleAccessibility.Connection = Me.OleDbConnection1
        Me.cmdGetModuleAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE")})
        '
        'cmdInsertModuleAccessibility
        '
        Me.cmdInsertModuleAccessibility.CommandText = "INSERT INTO CALMODULEACCESSIBILITY (CALMODULECODE, PGRPCODE) VALUES (?, ?)"
        Me.cmdInsertModuleAccessibility.Connection = Me.OleDbConnection1
        Me.cmdInsertModuleAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"), New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdClearModuleAccessibility
        '
        Me.cmdClearModuleAccessibility.CommandText = "DELETE FROM CALMODULEACCESSIBILITY WHERE (CALMODULECODE = ?)"
        Me.cmdClearModuleAccessibility.Connection = Me.OleDbConnection1
        Me.cmdClearModuleAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateIntToExtCalMod
        '
        Me.cmdUpdateIntToExtCalMod.CommandText = "UPDATE CALMODULE SET CALIBRATORCODE = NULL WHERE (MODMODELCODE = ?)"
        Me.cmdUpdateIntToExtCalMod.CommandTimeout = 10
        Me.cmdUpdateIntToExtCalMod.Connection = Me.OleDbConnection1
        Me.cmdUpdateIntToExtCalMod.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODMODELCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetExternal
        '
        Me.cmdGetExternal.CommandText = "SELECT EXTERNALMODULE FROM MODULEMODEL WHERE (CODE = ?)"
        Me.cmdGetExternal.Connection = Me.OleDbConnection1
        Me.cmdGetExternal.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetModuleType
        '
        Me.cmdGetModuleType.CommandText = "SELECT MODULEMODEL.TYPECODE FROM MODULEMODEL INNER JOIN CALMODULE ON MODULEMODEL" & _
            ".CODE = CALMODULE.MODMODELCODE WHERE (CALMODULE.CODE = ?)"
        Me.cmdGetModuleType.Connection = Me.OleDbConnection1
        Me.cmdGetModuleType.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetIsScaleWithModRange
        '
        Me.cmdGetIsScaleWithModRange.CommandText = resources.GetString("cmdGetIsScaleWithModRange.CommandText")
        Me.cmdGetIsScaleWithModRange.Connection = Me.OleDbConnection1
        Me.cmdGetIsScaleWithModRange.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdUpdateAutomaticSpecs
        '
        Me.cmdUpdateAutomaticSpecs.CommandText = "UPDATE CALMODULE SET AUTOMATICSPECS = ? WHERE     (CODE = ?)"
        Me.cmdUpdateAutomaticSpecs.CommandTimeout = 10
        Me.cmdUpdateAutomaticSpecs.Connection = Me.OleDbConnection1
        Me.cmdUpdateAutomaticSpecs.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("AUTOMATICSPECS", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "AUTOMATICSPECS"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetAutomaticSpecField
        '
        Me.cmdGetAutomaticSpecField.CommandText = "SELECT     AUTOMATICSPECS FROM         CALMODULE WHERE     (CODE = ?)"
        Me.cmdGetAutomaticSpecField.Connection = Me.OleDbConnection1
        Me.cmdGetAutomaticSpecField.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetModRangeOwner
        '
        Me.cmdGetModRangeOwner.CommandText = resources.GetString("cmdGetModRangeOwner.CommandText")
        Me.cmdGetModRangeOwner.Connection = Me.OleDbConnection1
        Me.cmdGetModRangeOwner.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetExistingCalibratorModelList
        '
        Me.cmdGetExistingCalibratorModelList.CommandText = resources.GetString("cmdGetExistingCalibratorModelList.CommandText")
        Me.cmdGetExistingCalibratorModelList.CommandTimeout = 10
        Me.cmdGetExistingCalibratorModelList.Connection = Me.OleDbConnection1
        '
        'cmdGetModuleModel
        '
        Me.cmdGetModuleModel.CommandText = "SELECT DISTINCT MODEL FROM MODULEMODEL MODULEMODEL WHERE (CODE = ?)"
        Me.cmdGetModuleModel.Connection = Me.OleDbConnection1
        Me.cmdGetModuleModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetModelOfModule
        '
        Me.cmdGetModelOfModule.CommandText = resources.GetString("cmdGetModelOfModule.CommandText")
        Me.cmdGetModelOfModule.Connection = Me.OleDbConnection1
        Me.cmdGetModelOfModule.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetCalModel
        '
        Me.cmdGetCalModel.CommandText = "SELECT DISTINCT MODEL FROM CALMODEL WHERE (CODE = ?)"
        Me.cmdGetCalModel.Connection = Me.OleDbConnection1
        Me.cmdGetCalModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})

    End Sub

    ''' <summary>
    ''' Lists every CALMODEL row with REMOVED = 0, ordered by MODEL. Each row becomes a
    ''' CalibratorModel keyed by CALMODEL.CODE. An empty table yields an empty array, not Nothing.
    ''' </summary>
    Public Function GetCalibratorModelList() As ValleRo.RenleRo.CalibratorModel()
        ' The command is rebound on every call, because the designer connection is not the live
        ' one.
        cmdGetCalibratorModelList.Connection = DataConnection.DbConnection
        ' The transaction is bound as well. While the connection has a pending local transaction,
        ' OleDb rejects a command whose Transaction does not match it.
        cmdGetCalibratorModelList.Transaction = DataConnection.DbTransaction
        ' Starting at Nothing lets the Finally block close the reader only when ExecuteReader
        ' actually returned one.
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim ArrList As New ArrayList
        Try
            ' SingleResult tells the provider that only one result set is expected from this
            ' command.
            dbReader = cmdGetCalibratorModelList.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                ' MODEL becomes the display text and CODE the key. A NULL CODE makes CType throw,
                ' which aborts the whole list after the Finally closes the reader.
                Dim item As New ValleRo.RenleRo.CalibratorModel(dbReader("MODEL").ToString(), CType(dbReader("CODE"), Integer))
                ' DBNull.ToString gives an empty string, so a model with no DESCRIPTION gets an
                ' empty tip rather than an error.
                item.Tip = dbReader("DESCRIPTION").ToString()
                ' ISWEIGHTSET may be NULL, so it is tested before the Boolean conversion.
                If Not IsDBNull(dbReader("ISWEIGHTSET")) AndAlso dbReader("ISWEIGHTSET") Then
                    ' Models whose flag is False or NULL keep whatever image the CalibratorModel
                    ' constructor gives them.
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_SET_MODEL)
                End If
                ArrList.Add(item)
            End While
        Finally
            ' Closing the reader in Finally frees the connection for the next command, even when a
            ' row conversion above has thrown.
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        ' ArrayList.ToArray with an element type builds a typed array, which CType can cast. A
        ' plain ToArray would give Object(), and the cast would fail.
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalibratorModel)), ValleRo.RenleRo.CalibratorModel())
    End Function

    ''' <summary>
    ''' Delegates to the overload below with the instance's live connection and transaction. The
    ''' other overload lets a caller run the same query on a different connection.
    ''' </summary>
    Public Function GetCalibratorModelListByManuf(ByVal manufacturer As ValleRo.RenleRo.ListObj) As ValleRo.RenleRo.CalibratorModel()
        Return GetCalibratorModelListByManuf(manufacturer, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    ''' <summary>
    ''' connctn and transctn must belong together. The designer command stays bound to them after
    ''' this call until some other method rebinds it.
    ''' </summary>
    Public Function GetCalibratorModelListByManuf(ByVal manufacturer As ValleRo.RenleRo.ListObj, ByVal connctn As OleDb.OleDbConnection, ByVal transctn As System.Data.OleDb.OleDbTransaction) As ValleRo.RenleRo.CalibratorModel()
        cmdGetCalibratorModelListByManuf.Connection = connctn
        cmdGetCalibratorModelListByManuf.Transaction = transctn
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim ArrList As New ArrayList
        Try
            ' manufacturer must really be a Manufacturer, or CType throws before the query runs.
            cmdGetCalibratorModelListByManuf.Parameters.Item("CODE").Value = CType(manufacturer, ValleRo.RenleRo.Manufacturer).DbCode
            ' The manufacturer's DbCode has already been placed in the single CODE parameter,
            ' which is the only placeholder the command declares.
            dbReader = cmdGetCalibratorModelListByManuf.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                Dim item As New ValleRo.RenleRo.CalibratorModel(dbReader("MODEL").ToString(), CType(dbReader("CODE"), Integer))
                item.Tip = dbReader("DESCRIPTION").ToString()
                ' The image rule is the same as in GetCalibratorModelList. Only a non-NULL, true
                ' ISWEIGHTSET switches to WEIGHT_SET_MODEL.
                If Not IsDBNull(dbReader("ISWEIGHTSET")) AndAlso dbReader("ISWEIGHTSET") Then
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_SET_MODEL)
                End If
                ArrList.Add(item)
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalibratorModel)), ValleRo.RenleRo.CalibratorModel())
    End Function


    ''' <summary>
    ''' Rows map exactly as in GetCalibratorModelList. Which models are returned is decided entirely
    ''' by the command text stored in resources.
    ''' </summary>
    Public Function GetInUseCalibratorModelList() As ValleRo.RenleRo.CalibratorModel()
        cmdGetInUseCalibratorModelList.Connection = DataConnection.DbConnection
        cmdGetInUseCalibratorModelList.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim ArrList As New ArrayList
        Try
            dbReader = cmdGetInUseCalibratorModelList.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                Dim item As New ValleRo.RenleRo.CalibratorModel(dbReader("MODEL").ToString(), CType(dbReader("CODE"), Integer))
                item.Tip = dbReader("DESCRIPTION").ToString()
                If Not IsDBNull(dbReader("ISWEIGHTSET")) AndAlso dbReader("ISWEIGHTSET") Then
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_SET_MODEL)
                End If
                ArrList.Add(item)
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalibratorModel)), ValleRo.RenleRo.CalibratorModel())
    End Function

    ''' <summary>
    ''' Same shape as the calibrator-model version, but it builds CalModuleModel items for one
    ''' manufacturer on the live connection.
    ''' </summary>
    Public Function GetCalModuleModelListByManuf(ByVal manufacturer As ValleRo.RenleRo.ListObj) As ValleRo.RenleRo.CalModuleModel()
        Return GetCalModuleModelListByManuf(manufacturer, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    Public Function GetCalModuleModelListByManuf(ByVal manufacturer As ValleRo.RenleRo.ListObj, ByVal connctn As OleDb.OleDbConnection, ByVal transctn As System.Data.OleDb.OleDbTransaction) As ValleRo.RenleRo.CalModuleModel()
        cmdGetCalModuleModelListByManuf.Connection = connctn
        cmdGetCalModuleModelListByManuf.Transaction = transctn
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim ArrList As New ArrayList
        Try
            ' As in the calibrator-model version, a ListObj that is not a Manufacturer makes CType
            ' throw. The reader is still Nothing then, so Finally has nothing to close.
            cmdGetCalModuleModelListByManuf.Parameters.Item("CODE").Value = CType(manufacturer, ValleRo.RenleRo.Manufacturer).DbCode
            dbReader = cmdGetCalModuleModelListByManuf.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                ' MODEL is the display text and CODE the key of each module model.
                Dim item As New ValleRo.RenleRo.CalModuleModel(dbReader("MODEL").ToString(), CType(dbReader("CODE"), Integer))
                item.Tip = dbReader("DESCRIPTION").ToString()
                ' The EXTMODULE type is tested first, so a model that also has EXTERNALMODULE set
                ' gets the ExtModuleModel image.
                If Not IsDBNull(dbReader("TYPECODE")) AndAlso CType(dbReader("TYPECODE"), Integer) = ValtaRa.Constants.ModuleTypes.WEIGHT Then
                    ' A row whose TYPECODE equals ModuleTypes.WEIGHT gets WEIGHT_MODEL even when
                    ' EXTERNALMODULE is also 1, because the ElseIf is then skipped.
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_MODEL)
                ElseIf Not IsDBNull(dbReader("EXTERNALMODULE")) AndAlso CBool(dbReader("EXTERNALMODULE")) Then
                    ' Reached only for rows that did not match the weight type. CBool turns a bit
                    ' value of 1 into True, so such rows get MOD_MODEL_EXT.
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.MOD_MODEL_EXT)
                End If
                ArrList.Add(item)
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalModuleModel)), ValleRo.RenleRo.CalModuleModel())
    End Function

    ''' <summary>
    ''' Passes False, so each item is keyed by CALIBRATOR.CODE rather than by CALIBRATORCODE.
    ''' </summary>
    Public Function GetInUseCalibratorList(ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.Calibrator()
        Return GetInUseCalibratorList(False, User)
    End Function

    ''' <summary>
    ''' bCalibratorCode selects whether the CODE or the CALIBRATORCODE column becomes the item code.
    ''' Supervisors see every current calibrator. Other users see calibrators granted to one of
    ''' their groups through PERSONLINK, or calibrators with no accessibility row at all.
    ''' </summary>
    Public Function GetInUseCalibratorList(ByVal bCalibratorCode As Boolean, ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.Calibrator()
        ' Declared as IDataReader because the command below is built as IDbCommand rather than
        ' taken from the designer fields.
        Dim dbReader As IDataReader = Nothing
        Dim ArrList As New ArrayList
        Dim sSQL As New StringBuilder
        Dim sItemfield As String

        With sSQL
            ' DISTINCT collapses the duplicate rows the accessibility join produces when a
            ' calibrator is granted to several groups. Every selected column comes from CALIBRATOR
            ' or CALMODEL, so the duplicates are identical.
            .Append("SELECT DISTINCT CALIBRATOR.CODE, CALIBRATOR.CALIBRATORCODE, CALMODEL.MODEL, CALMODEL.DESCRIPTION, CALIBRATOR.SERNO, ")
            ' CreateCalibratorByReader reads MODULEDUEDATE, so this query supplies it as NULL.
            .Append("CALIBRATOR.DUEDATE, NULL AS MODULEDUEDATE, CALIBRATOR.ISACTIVE, CALMODEL.ISWEIGHTSET FROM CALIBRATOR INNER JOIN ")
            .Append("CALMODEL ON CALIBRATOR.CALMODELCODE = CALMODEL.CODE ")
            ' User must not be Nothing, because Supervisor is read before any SQL is sent.
            If Not User.Supervisor Then
                ' The left join is there so that the IS NULL test appended below can pick out
                ' calibrators that have no accessibility row at all.
                .Append("LEFT OUTER JOIN CALIBRATORACCESSIBILITY ON CALIBRATOR.CODE = CALIBRATORACCESSIBILITY.CALIBRATORCODE ")
                .Append("WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) ")
                .Append("AND (CALIBRATOR.CODE IN (SELECT DISTINCT CALIBRATORCODE FROM CALIBRATORACCESSIBILITY ")
                ' For example, a user whose DbCode is 12 produces PERSONCODE = 12 followed by the
                ' two closing parentheses appended next.
                .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(CType(User, ValleRo.RenleRo.ListObj).DbCode)
                ' The OR sits inside the outer parentheses. A calibrator with no accessibility row
                ' stays visible to every user, while the REMOVED and ISNEWEST conditions still
                ' apply.
                .Append(")) OR CALIBRATORACCESSIBILITY.CALIBRATORCODE IS NULL) ")
            Else
                ' Supervisors get neither the accessibility join nor the group filter, only the
                ' current-row conditions.
                .Append("WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) ")
            End If
            ' Sorted by model name, then by serial number within a model.
            .Append("ORDER BY CALMODEL.MODEL, CALIBRATOR.SERNO")
        End With

        Dim el As IDbCommand
        ' A fresh command is built for each call, bound to the live connection and transaction as
        ' it is constructed.
        el = New OleDb.OleDbCommand(sSQL.ToString(), DataConnection.DbConnection, DataConnection.DbTransaction)
        Try
            dbReader = el.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                ' bCalibratorCode does not change during the loop, so every row uses the same key
                ' column.
                If Not bCalibratorCode Then
                    sItemfield = "CODE"
                Else
                    sItemfield = "CALIBRATORCODE"
                End If
                ' Each row goes through CreateCalibratorByReader. That method needs every column
                ' selected above, including the NULL MODULEDUEDATE.
                ArrList.Add(CreateCalibratorByReader(sItemfield, dbReader, DataConnection))
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try

        ' An empty result gives an empty array.
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.Calibrator)), ValleRo.RenleRo.Calibrator())
    End Function

    ''' <summary>
    ''' The result mixes Calibrator and CalibratorModel items in a Base array. Calibrators come
    ''' first, then models, both restricted to the weight-set kind chosen by GetWeightSets.
    ''' </summary>
    Public Function GetRecommendedCalibratorList(ByVal bCalibratorCode As Boolean, ByVal User As ValleRo.RenleRo.User, ByVal GetWeightSets As Boolean) As ValleRo.RenleRo.Base()
        cmdGetInUseCalibratorList.Connection = DataConnection.DbConnection
        cmdGetInUseCalibratorList.Transaction = DataConnection.DbTransaction
        Dim dbReader As IDataReader = Nothing
        Dim ArrList As New ArrayList
        Dim sSQL As New StringBuilder
        Dim sItemfield As String
        Dim modmodReader As OleDb.OleDbDataReader

        With sSQL
            ' The column list is the same as in GetInUseCalibratorList, so
            ' CreateCalibratorByReader finds every column it reads, including the literal NULL
            ' MODULEDUEDATE.
            .Append("SELECT DISTINCT CALIBRATOR.CODE, CALIBRATOR.CALIBRATORCODE, CALMODEL.MODEL, CALMODEL.DESCRIPTION, CALIBRATOR.SERNO, ")
            .Append("CALIBRATOR.DUEDATE, NULL AS MODULEDUEDATE, CALIBRATOR.ISACTIVE, CALMODEL.ISWEIGHTSET FROM CALIBRATOR INNER JOIN ")
            .Append("CALMODEL ON CALIBRATOR.CALMODELCODE = CALMODEL.CODE ")
            If Not User.Supervisor Then
                .Append("LEFT OUTER JOIN CALIBRATORACCESSIBILITY ON CALIBRATOR.CODE = CALIBRATORACCESSIBILITY.CALIBRATORCODE ")
                ' CInt(True) is -1 in VB, so Math.Abs maps True to 1 and False to 0, matching the
                ' bit column.
                .Append("WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND CALMODEL.ISWEIGHTSET = " & Math.Abs(CInt(GetWeightSets)))
                ' The leading space separates this clause from the 0 or 1 appended at the end of
                ' the previous line.
                .Append(" AND (CALIBRATOR.CODE IN (SELECT DISTINCT CALIBRATORCODE FROM CALIBRATORACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(CType(User, ValleRo.RenleRo.ListObj).DbCode)
                ' For example, with GetWeightSets True, a non-supervisor sees current weight-set
                ' calibrators granted to their groups, plus weight-set calibrators that have no
                ' accessibility row.
                .Append(")) OR CALIBRATORACCESSIBILITY.CALIBRATORCODE IS NULL) ")
            Else
                ' Supervisors get the same weight-set filter but no accessibility join or group
                ' filter.
                .Append("WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND CALMODEL.ISWEIGHTSET = " & Math.Abs(CInt(GetWeightSets)))
            End If
            ' The leading space is needed because the WHERE text above ends with the digit, not
            ' with a space.
            .Append(" ORDER BY CALMODEL.MODEL, CALIBRATOR.SERNO")
        End With

        Dim el As IDbCommand
        el = New OleDb.OleDbCommand(sSQL.ToString(), DataConnection.DbConnection, DataConnection.DbTransaction)
        Try
            dbReader = el.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                If Not bCalibratorCode Then
                    sItemfield = "CODE"
                Else
                    sItemfield = "CALIBRATORCODE"
                End If
                ' These calibrators are added first. The model items from the second query are
                ' appended after them in the same ArrayList.
                ArrList.Add(CreateCalibratorByReader(sItemfield, dbReader, DataConnection))
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try

        ' The second query lists models, not calibrators. It is bound to the same live connection
        ' and transaction as the first.
        cmdGetExistingCalibratorModelList.Connection = DataConnection.DbConnection
        cmdGetExistingCalibratorModelList.Transaction = DataConnection.DbTransaction
        modmodReader = Nothing
        Try
            ' The first reader has already been closed by the Finally above, so this second
            ' command can run on the same connection.
            modmodReader = cmdGetExistingCalibratorModelList.ExecuteReader(CommandBehavior.SingleResult)
            While modmodReader.Read()
                ' Models whose ISWEIGHTSET is NULL match neither branch and are never listed.
                If GetWeightSets AndAlso Not IsDBNull(modmodReader("ISWEIGHTSET")) AndAlso modmodReader("ISWEIGHTSET") Then
                    ' Weight-set models get WEIGHT_SET_MODEL, the same image the other model lists
                    ' use.
                    Dim item As New ValleRo.RenleRo.CalibratorModel(modmodReader("MODEL").ToString(), CType(modmodReader("CODE"), Integer))
                    item.Tip = modmodReader("DESCRIPTION").ToString()
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_SET_MODEL)
                    ArrList.Add(item)
                ElseIf Not GetWeightSets AndAlso Not IsDBNull(modmodReader("ISWEIGHTSET")) AndAlso Not modmodReader("ISWEIGHTSET") Then
                    Dim item As New ValleRo.RenleRo.CalibratorModel(modmodReader("MODEL").ToString(), CType(modmodReader("CODE"), Integer))
                    item.Tip = modmodReader("DESCRIPTION").ToString()
                    ArrList.Add(item)
                End If
            End While
        Finally
            If Not modmodReader Is Nothing Then modmodReader.Close()
        End Try
        ' The array is typed as Base so that both Calibrator and CalibratorModel items fit in it.
        ' Callers tell them apart by each element's type.
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.Base)), ValleRo.RenleRo.Base())
    End Function

    Public Function GetModuleListByCalibrator(ByVal calibrator As ValleRo.RenleRo.Calibrator, ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.CalModule()
        ' Passes True, so only current, non-removed modules are listed.
        Return GetModuleListByCalibrator(calibrator, True, User)
    End Function

    ''' <summary>
    ''' bNewest True lists current modules (REMOVED = 0, ISNEWEST = 1). False lists soft-removed
    ''' ones (REMOVED = 1, ISNEWEST = 0) of the same calibrator.
    ''' </summary>
    Public Function GetModuleListByCalibrator(ByVal calibrator As ValleRo.RenleRo.Calibrator, ByVal bNewest As Boolean, ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.CalModule()
        ' Runs on the instance's live connection and transaction.
        Return GetModuleListByCalibrator(calibrator, bNewest, User, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    Public Function GetModuleListByCalibrator(ByVal calibrator As ValleRo.RenleRo.Calibrator, ByVal User As ValleRo.RenleRo.User, ByVal connctn As OleDb.OleDbConnection, ByVal transctn As System.Data.OleDb.OleDbTransaction) As ValleRo.RenleRo.CalModule()
        ' The same as the bNewest overload with True, but on a caller-supplied connection and
        ' transaction.
        Return GetModuleListByCalibrator(calibrator, True, User, connctn, transctn)
    End Function

    ''' <summary>
    ''' The SQL runs on connctn and transctn. DataConnection is still handed to
    ''' CreateCalibratorModuleByReader, which reads only from the reader and the instance delegate.
    ''' </summary>
    Public Function GetModuleListByCalibrator(ByVal calibrator As ValleRo.RenleRo.Calibrator, ByVal bNewest As Boolean, ByVal User As ValleRo.RenleRo.User, ByVal connctn As OleDb.OleDbConnection, ByVal transctn As System.Data.OleDb.OleDbTransaction) As ValleRo.RenleRo.CalModule()
        Dim dbReader As IDataReader = Nothing
        Dim ArrList As New ArrayList
        Dim sSQL As New StringBuilder
        Dim sItemfield As String

        With sSQL
            ' EXTERNALMODULE, TYPECODE, DUEDATE and ISACTIVE are selected because
            ' CreateCalibratorModuleByReader reads them. SERNO and MODEL form the item text.
            .Append("SELECT DISTINCT CALMODULE.SERNO, MODULEMODEL.DESCRIPTION, MODULEMODEL.MODEL, MODULEMODEL.EXTERNALMODULE, ")
            .Append("MODULEMODEL.TYPECODE, CALMODULE.CODE, CALMODULE.DUEDATE, CALMODULE.ISACTIVE FROM CALMODULE INNER JOIN ")
            .Append("MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE ")
            ' The accessibility join is added only for non-supervisors, matching the filter
            ' appended further down.
            If Not User.Supervisor Then .Append("LEFT OUTER JOIN CALMODULEACCESSIBILITY ON CALMODULE.CODE = CALMODULEACCESSIBILITY.CALMODULECODE ")
            If bNewest Then
                ' Each branch fixes both flags. A row with REMOVED = 1 but ISNEWEST = 1 appears in
                ' neither list.
                .Append("WHERE (CALMODULE.REMOVED = 0) AND (CALMODULE.ISNEWEST = 1) ")
            Else
                .Append("WHERE (CALMODULE.REMOVED = 1) AND (CALMODULE.ISNEWEST = 0) ")
            End If
            .Append("AND (CALMODULE.CALIBRATORCODE =  ")
            ' The calibrator's DbCode is spliced in as a number. For example, 42 gives
            ' CALMODULE.CALIBRATORCODE =  42).
            .Append(CType(calibrator, ValleRo.RenleRo.ListObj).DbCode)
            .Append(") ")
            If Not User.Supervisor Then
                .Append("AND (CALMODULE.CODE IN (SELECT DISTINCT CALMODULECODE FROM CALMODULEACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(CType(User, ValleRo.RenleRo.ListObj).DbCode)
                ' As in the calibrator lists, the OR sits inside the outer parentheses. Modules
                ' with no accessibility row therefore stay visible, and the REMOVED, ISNEWEST and
                ' calibrator conditions still apply.
                .Append(")) OR CALMODULEACCESSIBILITY.CALMODULECODE IS NULL) ")
            End If
            ' Only MODEL is sorted, so several modules of the same model come back in whatever
            ' order the database returns them.
            .Append("ORDER BY MODULEMODEL.MODEL")
        End With

        Dim el As IDbCommand
        el = New OleDb.OleDbCommand(sSQL.ToString(), connctn, transctn)
        Try
            dbReader = el.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                ' The key column is fixed to CODE, which is CALMODULE.CODE in the select list.
                sItemfield = "CODE"
                ArrList.Add(CreateCalibratorModuleByReader(sItemfield, dbReader, DataConnection))
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try

        ' An empty result gives an empty array, which DeleteCalibrator relies on when it checks
        ' Length.
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalModule)), ValleRo.RenleRo.CalModule())
    End Function

    ''' <summary>
    ''' Lists module models linked to one calibrator model. calibModel must not be Nothing, because
    ''' its DbCode fills the CODE parameter.
    ''' </summary>
    Public Function GetModuleModelListByCalibratorModel(ByVal calibModel As ValleRo.RenleRo.CalibratorModel) As ValleRo.RenleRo.CalModuleModel()
        cmdGetModuleModelListByCalibratorModel.Connection = DataConnection.DbConnection
        cmdGetModuleModelListByCalibratorModel.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim ArrList As New ArrayList
        Try
            cmdGetModuleModelListByCalibratorModel.Parameters.Item("CODE").Value = calibModel.DbCode
            dbReader = cmdGetModuleModelListByCalibratorModel.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                Dim item As New ValleRo.RenleRo.CalModuleModel(dbReader("MODEL").ToString(), CType(dbReader("CODE"), Integer))
                item.Tip = dbReader("DESCRIPTION").ToString()
                ' Same image order as GetCalModuleModelListByManuf: the weight type wins over the
                ' external flag.
                If Not IsDBNull(dbReader("TYPECODE")) AndAlso CType(dbReader("TYPECODE"), Integer) = ValtaRa.Constants.ModuleTypes.WEIGHT Then
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_MODEL)
                ElseIf Not IsDBNull(dbReader("EXTERNALMODULE")) AndAlso CBool(dbReader("EXTERNALMODULE")) Then
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.MOD_MODEL_EXT)
                End If
                ArrList.Add(item)
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalModuleModel)), ValleRo.RenleRo.CalModuleModel())
    End Function

    ''' <summary>
    ''' Modules are found through the model link, CALMODMODEL to the calibrator's model, not through
    ''' CALMODULE.CALIBRATORCODE. Every current external module whose model suits this calibrator is
    ''' listed, whatever it is attached to.
    ''' </summary>
    Public Function GetEXTModuleListByCalibrator(ByVal calibrator As ValleRo.RenleRo.Calibrator, ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.CalModule()
        ' Runs on the instance's live connection and transaction.
        Return GetEXTModuleListByCalibrator(calibrator, User, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    Public Function GetEXTModuleListByCalibrator(ByVal calibrator As ValleRo.RenleRo.Calibrator, ByVal User As ValleRo.RenleRo.User, ByVal connctn As OleDb.OleDbConnection, ByVal transctn As System.Data.OleDb.OleDbTransaction) As ValleRo.RenleRo.CalModule()
        Dim dbReader As IDataReader = Nothing
        Dim ArrList As New ArrayList
        Dim sSQL As New StringBuilder
        Dim sItemfield As String

        With sSQL
            .Append("SELECT DISTINCT CALMODULE.CODE, CALMODULE.SERNO, MODULEMODEL.MODEL, MODULEMODEL.DESCRIPTION, ")
            .Append("MODULEMODEL.EXTERNALMODULE, MODULEMODEL.TYPECODE, CALMODULE.DUEDATE, CALMODULE.ISACTIVE FROM MODULEMODEL ")
            ' The join chain runs from module model through the CALMODMODEL link to the calibrator
            ' model, then to its calibrators, and back to every CALMODULE of that module model.
            .Append("INNER JOIN CALMODMODEL ON MODULEMODEL.CODE = CALMODMODEL.MODMODELCODE INNER JOIN ")
            .Append("CALMODEL ON CALMODMODEL.CALMODELCODE = CALMODEL.CODE INNER JOIN ")
            .Append("CALIBRATOR ON CALMODEL.CODE = CALIBRATOR.CALMODELCODE INNER JOIN ")
            .Append("CALMODULE ON MODULEMODEL.CODE = CALMODULE.MODMODELCODE ")
            ' The accessibility join is added only for non-supervisors, matching the group filter
            ' appended below.
            If Not User.Supervisor Then .Append("LEFT OUTER JOIN CALMODULEACCESSIBILITY ON CALMODULE.CODE = CALMODULEACCESSIBILITY.CALMODULECODE ")
            .Append("WHERE (CALMODULE.REMOVED = 0) AND (CALMODULE.ISNEWEST = 1) AND ")
            ' EXTERNALMODULE = 1 keeps external models only. CALIBRATOR.CODE picks the one
            ' calibrator whose model supplies the link.
            .Append("(MODULEMODEL.EXTERNALMODULE = 1) AND (CALIBRATOR.CODE = ")
            .Append(CType(calibrator, ValleRo.RenleRo.ListObj).DbCode)
            .Append(") ")
            If Not User.Supervisor Then
                .Append(" AND (CALMODULE.CODE IN (SELECT DISTINCT CALMODULECODE FROM CALMODULEACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(CType(User, ValleRo.RenleRo.ListObj).DbCode)
                ' Modules with no accessibility row stay visible to every user, exactly as in the
                ' other module lists.
                .Append(")) OR CALMODULEACCESSIBILITY.CALMODULECODE IS NULL) ")
            End If
            ' Only MODEL is sorted, so modules of one model are not ordered by serial number.
            .Append("ORDER BY MODULEMODEL.MODEL")
        End With

        Dim el As IDbCommand

        ' The command is bound to the supplied connection and transaction, not to DataConnection.
        el = New OleDb.OleDbCommand(sSQL.ToString(), connctn, transctn)

        Try
            dbReader = el.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                sItemfield = "CODE"
                ' Item text is MODEL and SERNO, and the key is CALMODULE.CODE, as in the other
                ' module lists.
                ArrList.Add(CreateCalibratorModuleByReader(sItemfield, dbReader, DataConnection))
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try

        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalModule)), ValleRo.RenleRo.CalModule())
    End Function

    ''' <summary>
    ''' The module's own DUEDATE is returned as MODULEDUEDATE, so an overdue module marks each
    ''' calibrator it is attached to as due.
    ''' </summary>
    Public Function GetCalibratorListByModule(ByVal calmodule As ValleRo.RenleRo.CalModule, ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.Calibrator()
        Dim dbReader As IDataReader = Nothing
        Dim ArrList As New ArrayList
        Dim sSQL As New StringBuilder
        Dim sItemfield As String

        With sSQL
            .Append("SELECT DISTINCT CALIBRATOR.SERNO, CALMODEL.DESCRIPTION, CALMODEL.MODEL, CALIBRATOR.CODE, CALIBRATOR.DUEDATE, ")
            ' CALMODULE.DUEDATE is aliased as MODULEDUEDATE, the name CreateCalibratorByReader
            ' reads for its second date test.
            .Append("CALIBRATOR.ISACTIVE, CALMODEL.ISWEIGHTSET, CALMODULE.DUEDATE AS MODULEDUEDATE FROM CALMODULE INNER JOIN ")
            ' The inner join through CALMODULE.CALIBRATORCODE means a module attached to no
            ' calibrator gives an empty list.
            .Append("CALIBRATOR ON CALMODULE.CALIBRATORCODE = CALIBRATOR.CODE INNER JOIN ")
            .Append("CALMODEL ON CALIBRATOR.CALMODELCODE = CALMODEL.CODE INNER JOIN ")
            ' The MODULEMODEL join drops modules whose model row is missing, although no
            ' MODULEMODEL column is selected.
            .Append("MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE ")
            If Not User.Supervisor Then .Append("LEFT OUTER JOIN CALIBRATORACCESSIBILITY ON CALIBRATOR.CODE = CALIBRATORACCESSIBILITY.CALIBRATORCODE ")
            ' Only current, non-removed calibrator rows are returned. The module's own REMOVED and
            ' ISNEWEST flags are not tested.
            .Append("WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALMODULE.CODE = ")
            .Append(CType(calmodule, ValleRo.RenleRo.ListObj).DbCode)
            .Append(") ")
            If Not User.Supervisor Then
                .Append("AND (CALIBRATOR.CODE IN (SELECT DISTINCT CALIBRATORCODE FROM CALIBRATORACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(CType(User, ValleRo.RenleRo.ListObj).DbCode)
                .Append(")) OR CALIBRATORACCESSIBILITY.CALIBRATORCODE IS NULL) ")
            End If
            ' Sorted by calibrator model name, then by serial number.
            .Append("ORDER BY CALMODEL.MODEL, CALIBRATOR.SERNO")
        End With

        Dim el As IDbCommand
        el = New OleDb.OleDbCommand(sSQL.ToString(), DataConnection.DbConnection, DataConnection.DbTransaction)
        Try
            dbReader = el.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                sItemfield = "CODE"
                ' The key is CALIBRATOR.CODE.
                ArrList.Add(CreateCalibratorByReader(sItemfield, dbReader, DataConnection))
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try

        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.Calibrator)), ValleRo.RenleRo.Calibrator())
    End Function

    ''' <summary>
    ''' Lists the ranges of one module, ordered by RANGENAME. Each item shows RANGENAME, with
    ''' MODRANGE.CODE as its key.
    ''' </summary>
    Public Function GetModuleRangeListByModule(ByVal calmodule As ValleRo.RenleRo.CalModule) As ValleRo.RenleRo.CalModuleRange()
        cmdGetModuleRangeListByModule.Connection = DataConnection.DbConnection
        cmdGetModuleRangeListByModule.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim ArrList As New ArrayList
        Try
            ' calmodule must not be Nothing. Its DbCode fills the single CALMODULECODE
            ' placeholder.
            cmdGetModuleRangeListByModule.Parameters.Item("CALMODULECODE").Value = CType(calmodule, ValleRo.RenleRo.ListObj).DbCode
            dbReader = cmdGetModuleRangeListByModule.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                ' A NULL RANGENAME becomes an empty text. A NULL CODE makes CType throw.
                Dim item As New ValleRo.RenleRo.CalModuleRange(dbReader("RANGENAME").ToString(), CType(dbReader("CODE"), Integer))
                ArrList.Add(item)
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        ' DeleteModule walks this array to hard-delete each range.
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalModuleRange)), ValleRo.RenleRo.CalModuleRange())
    End Function

    ''' <summary>
    ''' This lists current internal modules (EXTERNALMODULE = 0) that are attached to no calibrator,
    ''' CALIBRATORCODE NULL or 0, and whose model is linked to this calibrator's model.
    ''' </summary>
    Public Function GetFreeModulesByCalibrator(ByVal calibrator As ValleRo.RenleRo.Calibrator, ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.CalModule()
        Dim dbReader As IDataReader = Nothing
        Dim ArrList As New ArrayList
        Dim sSQL As New StringBuilder
        Dim sItemfield As String

        With sSQL
            .Append("SELECT DISTINCT CALMODULE.CODE, CALMODULE.SERNO, MODULEMODEL.MODEL, MODULEMODEL.DESCRIPTION,")
            ' DUEDATE and ISACTIVE are selected so that CreateCalibratorModuleByReader can set the
            ' due state and the image.
            .Append("MODULEMODEL.EXTERNALMODULE, MODULEMODEL.TYPECODE, CALMODULE.DUEDATE, CALMODULE.ISACTIVE FROM MODULEMODEL ")
            .Append("INNER JOIN CALMODMODEL ON MODULEMODEL.CODE = CALMODMODEL.MODMODELCODE INNER JOIN ")
            .Append("CALMODEL ON CALMODMODEL.CALMODELCODE = CALMODEL.CODE INNER JOIN ")
            .Append("CALIBRATOR ON CALMODEL.CODE = CALIBRATOR.CALMODELCODE INNER JOIN ")
            .Append("CALMODULE ON MODULEMODEL.CODE = CALMODULE.MODMODELCODE ")
            If Not User.Supervisor Then .Append("LEFT OUTER JOIN CALMODULEACCESSIBILITY ON CALMODULE.CODE = CALMODULEACCESSIBILITY.CALMODULECODE ")
            ' ISNEWEST and REMOVED keep only current rows. EXTERNALMODULE = 0 leaves out external
            ' modules, which GetEXTModuleListByCalibrator lists instead.
            .Append("WHERE (CALMODULE.ISNEWEST = 1) AND (CALMODULE.REMOVED = 0) AND (MODULEMODEL.EXTERNALMODULE = 0) AND ")
            ' NULL and 0 both count as unattached. A module detached by
            ' RemoveModuleFromCalibrator, which writes NULL, therefore appears here again.
            .Append("(CALMODULE.CALIBRATORCODE IS NULL OR CALMODULE.CALIBRATORCODE = 0) AND (CALIBRATOR.CODE = ")
            .Append(CType(calibrator, ValleRo.RenleRo.ListObj).DbCode)
            .Append(") ")
            If Not User.Supervisor Then
                .Append("AND (CALMODULE.CODE IN (SELECT DISTINCT CALMODULECODE FROM CALMODULEACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(CType(User, ValleRo.RenleRo.ListObj).DbCode)
                .Append(")) OR CALMODULEACCESSIBILITY.CALMODULECODE IS NULL) ")
            End If
            ' Sorted by model, then by serial number, so the free modules of one model come out in
            ' serial order.
            .Append("ORDER BY MODULEMODEL.MODEL, CALMODULE.SERNO")
        End With

        Dim el As IDbCommand

        el = New OleDb.OleDbCommand(sSQL.ToString(), DataConnection.DbConnection, DataConnection.DbTransaction)
        Try
            dbReader = el.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                sItemfield = "CODE"
                ArrList.Add(CreateCalibratorModuleByReader(sItemfield, dbReader, DataConnection))
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalModule)), ValleRo.RenleRo.CalModule())
    End Function

    ''' <summary>
    ''' Only the current, non-removed module row is updated. Zero affected rows throw
    ''' InvalidOperationException, which passes unwrapped because only OleDbException is caught.
    ''' </summary>
    Public Shared Sub AddModuleToCalibrator(ByVal modObj As ValleRo.RenleRo.CalModule, ByVal calObj As ValleRo.RenleRo.Calibrator, ByVal dataConnection As IDataConnection)
        Dim sSQL As New StringBuilder
        ' Codes are spliced in as numbers. For example, calibrator 7 and module 15 give UPDATE
        ' CALMODULE SET CALIBRATORCODE = 7 WHERE CODE= 15 AND ISNEWEST = 1 AND REMOVED = 0.
        sSQL.Append("UPDATE CALMODULE SET CALIBRATORCODE = " & CType(calObj, ValleRo.RenleRo.ListObj).DbCode)
        sSQL.Append(" WHERE CODE= " & CType(modObj, ValleRo.RenleRo.ListObj).DbCode & " AND ISNEWEST = 1 AND REMOVED = 0")
        Dim el As IDbCommand
        el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
        Try
            ' ExecuteNonQuery returns the affected row count. 0 means no current, non-removed row
            ' carries that module code.
            If el.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            ' Dispose runs on every path, including both throws above.
            el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' This detaches only the current row. A module that is missing or already removed affects no
    ''' rows and raises no error.
    ''' </summary>
    Public Shared Sub RemoveModuleFromCalibrator(ByVal modObj As ValleRo.RenleRo.CalModule, ByVal dataConnection As IDataConnection)
        ' Starting at Nothing lets Finally dispose only a command that was actually created.
        Dim el As IDbCommand = Nothing
        Try
            Dim sSQL As New StringBuilder
            sSQL.Append("UPDATE CALMODULE ")
            ' NULL is written, not 0. GetFreeModulesByCalibrator accepts both, so the module
            ' becomes free for attaching again.
            sSQL.Append("SET CALIBRATORCODE = NULL ")
            sSQL.Append("WHERE (CODE = " & CType(modObj, ValleRo.RenleRo.ListObj).DbCode)
            sSQL.Append(" AND ISNEWEST = 1 AND REMOVED = 0)")
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the calibrator models linked to one module model. Rows map exactly as in
    ''' GetCalibratorModelList.
    ''' </summary>
    Public Function GetCompatibleCalibratorModel(ByVal CalModuleModel As ValleRo.RenleRo.CalModuleModel) As ValleRo.RenleRo.CalibratorModel()
        cmdGetCompatibleCalibratorModel.Connection = DataConnection.DbConnection
        cmdGetCompatibleCalibratorModel.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim ArrList As New ArrayList
        Try
            ' The module model's DbCode fills the MODMODELCODE placeholder, the command's only
            ' parameter.
            cmdGetCompatibleCalibratorModel.Parameters.Item("MODMODELCODE").Value = CType(CalModuleModel, ValleRo.RenleRo.ListObj).DbCode
            dbReader = cmdGetCompatibleCalibratorModel.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                Dim item As New ValleRo.RenleRo.CalibratorModel(dbReader("MODEL").ToString(), CType(dbReader("CODE"), Integer))
                item.Tip = dbReader("DESCRIPTION").ToString()
                If Not IsDBNull(dbReader("ISWEIGHTSET")) AndAlso dbReader("ISWEIGHTSET") Then
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_SET_MODEL)
                End If
                ArrList.Add(item)
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalibratorModel)), ValleRo.RenleRo.CalibratorModel())
    End Function

    ''' <summary>
    ''' Only the first row is used, and the return is Nothing when the calibrator is not found.
    ''' </summary>
    Public Function GetCalibratorModel(ByVal Cal As ValleRo.RenleRo.Calibrator) As ValleRo.RenleRo.CalibratorModel
        ' Binds the designer command to the live connection and transaction before its single
        ' parameter is set.
        cmdGetCalibratorModel.Connection = DataConnection.DbConnection
        cmdGetCalibratorModel.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim item As ValleRo.RenleRo.CalibratorModel = Nothing
        Try
            ' The calibrator's DbCode fills CALIBRATORCODE. Cal must not be Nothing.
            cmdGetCalibratorModel.Parameters.Item("CALIBRATORCODE").Value = CType(Cal, ValleRo.RenleRo.ListObj).DbCode
            dbReader = cmdGetCalibratorModel.ExecuteReader(CommandBehavior.SingleResult)
            If dbReader.Read() Then
                ' Item text is MODEL, the key is CODE, and the tip is DESCRIPTION, as in the list
                ' methods.
                item = New ValleRo.RenleRo.CalibratorModel(dbReader("MODEL").ToString(), CType(dbReader("CODE"), Integer))
                item.Tip = dbReader("DESCRIPTION").ToString()
                If Not IsDBNull(dbReader("ISWEIGHTSET")) AndAlso dbReader("ISWEIGHTSET") Then
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_SET_MODEL)
                End If
            End If
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        ' item is Nothing unless a row was read, so both branches give the same result as
        ' returning item directly.
        If Not item Is Nothing Then Return item Else Return Nothing
    End Function


    ''' <summary>
    ''' The item text is "MODEL: DESCRIPTION" and no Tip is set. Exit Try skips the EXTERNALMODULE
    ''' test, and Finally still closes the reader. The return is Nothing when the module is not
    ''' found.
    ''' </summary>
    Public Function GetModuleModel(ByVal moduleCode As Integer) As ValleRo.RenleRo.CalModuleModel
        ' moduleCode fills the CODE parameter of cmdGetModelOfModule, whose command text comes
        ' from resources.
        cmdGetModelOfModule.Connection = DataConnection.DbConnection
        cmdGetModelOfModule.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim item As ValleRo.RenleRo.CalModuleModel = Nothing
        Try
            cmdGetModelOfModule.Parameters.Item("CODE").Value = moduleCode
            dbReader = cmdGetModelOfModule.ExecuteReader(CommandBehavior.SingleResult)
            If dbReader.Read() Then
                ' MODEL and DESCRIPTION are joined by a colon and a space. For example, MODEL M1
                ' and DESCRIPTION Pressure give "M1: Pressure". The key is the CODE column of the
                ' result.
                item = New ValleRo.RenleRo.CalModuleModel(dbReader("MODEL").ToString() & ": " & dbReader("DESCRIPTION").ToString(), CType(dbReader("CODE"), Integer))
                If Not IsDBNull(dbReader("TYPECODE")) AndAlso CType(dbReader("TYPECODE"), Integer) = ValtaRa.Constants.ModuleTypes.WEIGHT Then
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_MODEL)
                    Exit Try
                ElseIf Not IsDBNull(dbReader("EXTERNALMODULE")) AndAlso CBool(dbReader("EXTERNALMODULE")) Then
                    ' Reached only when the weight test failed, so a weight-type model never gets
                    ' MOD_MODEL_EXT.
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.MOD_MODEL_EXT)
                End If
            End If
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        If Not item Is Nothing Then Return item Else Return Nothing
    End Function

    ''' <summary>
    ''' sItem and sTip name the result columns used for the item text and its tip. They must exist
    ''' in the command's result. The return is Nothing, not an empty array, when CalModel is Nothing
    ''' or no row matches.
    ''' </summary>
    Public Function GetCompatibleCalibModuleModel(ByVal sItem As String, ByVal sTip As String, ByVal CalModel As ValleRo.RenleRo.CalibratorModel) As ValleRo.RenleRo.CalModuleModel()
        ' The command is rebound even when CalModel is Nothing and no query is run.
        cmdGetCompatibleCalibModuleModel.Connection = DataConnection.DbConnection
        cmdGetCompatibleCalibModuleModel.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim ArrList As New ArrayList
        If Not CalModel Is Nothing Then
            Try
                cmdGetCompatibleCalibModuleModel.Parameters.Item("CALMODELCODE").Value = CType(CalModel, ValleRo.RenleRo.ListObj).DbCode
                dbReader = cmdGetCompatibleCalibModuleModel.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read()
                    ' sItem chooses the display column and sTip the tip column. Passing MODEL and
                    ' DESCRIPTION reproduces the text of the other model lists.
                    Dim item As New ValleRo.RenleRo.CalModuleModel(dbReader(sItem).ToString(), CType(dbReader("CODE"), Integer))
                    item.Tip = dbReader(sTip).ToString()
                    ' The image order matches the other module-model lists: the weight type first,
                    ' then the external flag.
                    If Not IsDBNull(dbReader("TYPECODE")) AndAlso CType(dbReader("TYPECODE"), Integer) = ValtaRa.Constants.ModuleTypes.WEIGHT Then
                        item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_MODEL)
                    ElseIf Not IsDBNull(dbReader("EXTERNALMODULE")) AndAlso CBool(dbReader("EXTERNALMODULE")) Then
                        item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.MOD_MODEL_EXT)
                    End If
                    ArrList.Add(item)
                End While
            Finally
                If Not dbReader Is Nothing Then dbReader.Close()
            End Try
            ' Callers must test for Nothing, because an empty match is never returned as a
            ' zero-length array.
            If ArrList.Count > 0 Then
                Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalModuleModel)), ValleRo.RenleRo.CalModuleModel())
            Else : Return Nothing
            End If
        Else : Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Lists every MODULEMODEL row with REMOVED = 0, ordered by MODEL, with the same text, tip and
    ''' image rules as the other module-model lists.
    ''' </summary>
    Public Function GetAllCalibModuleModel() As ValleRo.RenleRo.CalModuleModel()
        cmdGetAllCalibModuleModel.Connection = DataConnection.DbConnection
        cmdGetAllCalibModuleModel.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim ArrList As New ArrayList
        Try
            dbReader = cmdGetAllCalibModuleModel.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                Dim item As New ValleRo.RenleRo.CalModuleModel(dbReader("MODEL").ToString(), CType(dbReader("CODE"), Integer))
                item.Tip = dbReader("DESCRIPTION").ToString()
                ' A weight-type model gets WEIGHT_MODEL even if EXTERNALMODULE is also set,
                ' because the ElseIf is skipped.
                If Not IsDBNull(dbReader("TYPECODE")) AndAlso CType(dbReader("TYPECODE"), Integer) = ValtaRa.Constants.ModuleTypes.WEIGHT Then
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_MODEL)
                ElseIf Not IsDBNull(dbReader("EXTERNALMODULE")) AndAlso CBool(dbReader("EXTERNALMODULE")) Then
                    item.SetVisibleType(ValleRo.RenleRo.ImageIndexes.MOD_MODEL_EXT)
                End If
                ArrList.Add(item)
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        ' An empty result returns Nothing rather than an empty array.
        If ArrList.Count > 0 Then Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalModuleModel)), ValleRo.RenleRo.CalModuleModel()) Else : Return Nothing
    End Function

    ''' <summary>
    ''' Obj1 must be a CalibratorModel or a CalModuleModel. Any other type leaves the DELETE without
    ''' a WHERE clause and clears the whole CALMODMODEL table.
    ''' </summary>
    Public Shared Sub ClearCalibModelToModuleModel(ByVal Obj1 As ValleRo.RenleRo.Base, ByVal dataConnection As IDataConnection)
        ' Starting at Nothing lets Finally skip Dispose when the failure happened before the
        ' command was built.
        Dim el As IDbCommand = Nothing
        Try
            Dim sSQL As New StringBuilder
            sSQL.Append("DELETE FROM CALMODMODEL ")
            If TypeOf (Obj1) Is ValleRo.RenleRo.CalibratorModel Then
                ' For example, a CalibratorModel with code 4 gives DELETE FROM CALMODMODEL WHERE
                ' CALMODELCODE = 4.
                sSQL.Append("WHERE CALMODELCODE = " & CType(Obj1, ValleRo.RenleRo.ListObj).DbCode)
            ElseIf TypeOf (Obj1) Is ValleRo.RenleRo.CalModuleModel Then
                ' For a module model, the link rows are matched on the other column, MODMODELCODE.
                sSQL.Append("WHERE MODMODELCODE = " & CType(Obj1, ValleRo.RenleRo.ListObj).DbCode)
            End If
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            ' Only link rows are removed here. No documents are deleted, unlike in
            ' RemoveCalibModelFromModuleModel.
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            ' Database errors are wrapped in BxInvalidOperationExeption, the same type the other
            ' link methods throw.
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Zero inserted rows throw an unwrapped InvalidOperationException. Database errors are wrapped
    ''' in BxInvalidOperationExeption.
    ''' </summary>
    Public Shared Sub AddCalibModelToModuleModel(ByVal modmodObj As ValleRo.RenleRo.CalModuleModel, ByVal calmodObj As ValleRo.RenleRo.CalibratorModel, ByVal dataConnection As IDataConnection)
        Dim sSQL As New StringBuilder
        ' The value order matches the column order, calibrator model first. For example, codes 4
        ' and 9 give VALUES( 4 , 9).
        sSQL.Append("INSERT INTO CALMODMODEL(CALMODELCODE,MODMODELCODE) VALUES( " & CType(calmodObj, ValleRo.RenleRo.ListObj).DbCode.ToString() & " , " & CType(modmodObj, ValleRo.RenleRo.ListObj).DbCode.ToString() & ")")
        Dim el As IDbCommand
        el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
        Try
            ' An insert normally affects one row, so 0 is treated as a failure.
            If el.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            ' The command is disposed after success and after either throw.
            el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Obj1 must be a CalibratorModel or a CalModuleModel. Any other type leaves the DELETE without
    ''' a WHERE clause, which removes every link. With Obj2 Nothing, all links of Obj1 go.
    ''' </summary>
    Private Shared Sub RemoveCalibModelFromModuleModel(ByVal Obj1 As ValleRo.RenleRo.Base, ByVal Obj2 As ValleRo.RenleRo.Base, ByVal dataConnection As IDataConnection)
        Dim el As IDbCommand = Nothing
        Try
            Dim sSQL As New StringBuilder
            sSQL.Append("DELETE FROM CALMODMODEL ")
            If TypeOf (Obj1) Is ValleRo.RenleRo.CalibratorModel Then
                ' For example, calibrator model 4 with Obj2 Nothing gives WHERE CALMODELCODE = 4.
                ' With a module model 9 as Obj2, AND MODMODELCODE = 9 is added.
                sSQL.Append("WHERE CALMODELCODE = " & CType(Obj1, ValleRo.RenleRo.ListObj).DbCode)
                If Not Obj2 Is Nothing Then
                    sSQL.Append(" AND MODMODELCODE = " & CType(Obj2, ValleRo.RenleRo.ListObj).DbCode)
                End If
            ElseIf TypeOf (Obj1) Is ValleRo.RenleRo.CalModuleModel Then
                ' The module-model branch mirrors the calibrator-model one, with the two columns
                ' swapped.
                sSQL.Append("WHERE MODMODELCODE = " & CType(Obj1, ValleRo.RenleRo.ListObj).DbCode)
                If Not Obj2 Is Nothing Then
                    sSQL.Append(" AND CALMODELCODE = " & CType(Obj2, ValleRo.RenleRo.ListObj).DbCode)
                End If
            End If
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            ' The affected count is ignored, so a model with no links passes silently.
            el.ExecuteNonQuery()

            ' The documents of Obj1 are deleted even when Obj2 limits the DELETE to a single link.
            If TypeOf (Obj1) Is ValleRo.RenleRo.CalibratorModel Then
                ' The document deletion runs inside the same Try, on the same connection and
                ' transaction. If it throws an OleDbException, that is wrapped like the DELETE's
                ' errors.
                DbhDocumentLink.DeleteAllDocumentsForParent(CType(Obj1, ValleRo.RenleRo.ListObj).DbCode, ValtaRa.Constants.ParentTypes.CALMODEL, dataConnection)
            End If
            If TypeOf (Obj1) Is ValleRo.RenleRo.CalModuleModel Then
                DbhDocumentLink.DeleteAllDocumentsForParent(CType(Obj1, ValleRo.RenleRo.ListObj).DbCode, ValtaRa.Constants.ParentTypes.MODULEMODEL, dataConnection)
            End If
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The steps run in this order. Recommended entries are removed, then the model-to-module-model
    ''' links and their documents. The model row is hard-deleted only when no calibrator row of any
    ''' version uses it; otherwise it is only flagged REMOVED. A Nothing model does nothing.
    ''' </summary>
    Public Shared Sub DeleteCalibratorModel(ByVal calmodObj As ValleRo.RenleRo.CalibratorModel, ByVal dataConnection As IDataConnection)
        Dim el As IDbCommand = Nothing
        If Not calmodObj Is Nothing Then
            Try
                ' Both helpers use the caller's connection and transaction, so every step of this
                ' deletion shares one transaction when the caller has begun one.
                If GetIfRecommendedCalibrator(calmodObj, dataConnection) Then
                    DeleteRecommendedCalibrator(calmodObj, dataConnection)
                End If
                ' Passing Nothing as Obj2 removes every link of this calibrator model, and also
                ' its documents.
                RemoveCalibModelFromModuleModel(calmodObj, Nothing, dataConnection)
                ' bNewest False also counts removed and historical calibrator rows. A model they
                ' still reference is kept as REMOVED = 1, so those rows keep a valid CALMODELCODE.
                If Not ModelInCalibrator(False, calmodObj, dataConnection) Then
                    ' The affected count is not checked in this branch, so a model row that is
                    ' already gone passes without an error.
                    el = New OleDb.OleDbCommand("DELETE FROM CALMODEL WHERE CODE= " & CType(calmodObj, ValleRo.RenleRo.ListObj).DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
                    el.ExecuteNonQuery()
                Else
                    el = New OleDb.OleDbCommand("UPDATE CALMODEL SET REMOVED = 1 WHERE CODE = " & CType(calmodObj, ValleRo.RenleRo.ListObj).DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
                    ' The soft branch insists on one updated row. A missing model throws
                    ' InvalidOperationException, which the OleDbException handler below does not
                    ' catch.
                    If el.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
                End If
                If Not calmodObj Is Nothing Then
                    ' The model's documents are cleared whether the row was hard-deleted or only
                    ' flagged REMOVED.
                    DbhDocumentLink.DeleteAllDocumentsForParent(CType(calmodObj, ValleRo.RenleRo.ListObj).DbCode, ValtaRa.Constants.ParentTypes.CALMODEL, dataConnection)
                End If
            Catch exc As OleDb.OleDbException
                ' The same exception is thrown again. Other exception types, such as
                ' InvalidOperationException, pass through unchanged.
                Throw exc
            Finally
                ' The last command created is disposed. It is either the DELETE or the UPDATE on
                ' CALMODEL.
                If Not el Is Nothing Then el.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' This follows the same order as DeleteCalibratorModel, without recommended entries. The
    ''' module model is hard-deleted only when no CALMODULE row of any version uses it.
    ''' </summary>
    Public Shared Sub DeleteModuleModel(ByVal calmodObj As ValleRo.RenleRo.CalModuleModel, ByVal dataConnection As IDataConnection)
        Dim el As IDbCommand = Nothing
        If Not calmodObj Is Nothing Then
            Try
                ' All links of the module model go first, together with its documents, inside
                ' RemoveCalibModelFromModuleModel.
                RemoveCalibModelFromModuleModel(calmodObj, Nothing, dataConnection)
                ' With bNewest False, every CALMODULE row counts, so a model still used by a
                ' removed or historical module is only flagged.
                If Not ModelInModule(False, calmodObj, dataConnection) Then
                    el = New OleDb.OleDbCommand("DELETE FROM MODULEMODEL WHERE CODE= " & CType(calmodObj, ValleRo.RenleRo.ListObj).DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
                    el.ExecuteNonQuery()
                Else
                    el = New OleDb.OleDbCommand("UPDATE MODULEMODEL SET REMOVED = 1 WHERE CODE = " & CType(calmodObj, ValleRo.RenleRo.ListObj).DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
                    ' A missing module model row throws InvalidOperationException here, which
                    ' passes the catch below unchanged.
                    If el.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
                End If
                If Not calmodObj Is Nothing Then
                    DbhDocumentLink.DeleteAllDocumentsForParent(CType(calmodObj, ValleRo.RenleRo.ListObj).DbCode, ValtaRa.Constants.ParentTypes.MODULEMODEL, dataConnection)
                End If
            Catch exc As OleDb.OleDbException
                ' Throw exc rethrows the same exception object, but its stack trace now starts at
                ' this line.
                Throw exc
            Finally
                If Not el Is Nothing Then el.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' ExecuteScalar yields the first matching CODE, and CBool makes any nonzero code True. No row
    ''' gives Nothing and stays False, and so would a CODE of 0. An OleDbException is swallowed and
    ''' also gives False.
    ''' </summary>
    Public Shared Function ModelInCalibrator(ByVal bNewest As Boolean, ByVal calmodObj As ValleRo.RenleRo.CalibratorModel, ByVal dataConnection As IDataConnection) As Boolean
        Dim el As IDbCommand = Nothing
        ModelInCalibrator = False
        Try
            Dim sSQL As New StringBuilder
            ' The fragments begin with spaces, so the appended WHERE text stays separated from the
            ' table name.
            sSQL.Append(" SELECT CODE FROM CALIBRATOR")
            sSQL.Append(" WHERE CALMODELCODE= " & CType(calmodObj, ValleRo.RenleRo.ListObj).DbCode)
            ' bNewest True narrows the check to current rows. The deletion code passes False so
            ' that every version counts.
            If bNewest Then sSQL.Append(" AND ISNEWEST = 1 AND REMOVED = 0")
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            Dim iret As Object = el.ExecuteScalar()
            ' For example, a first CODE of 17 gives CBool(17) = True.
            If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then ModelInCalibrator = CBool(iret)
        Catch exc As OleDb.OleDbException
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' The same rule as ModelInCalibrator, applied to CALMODULE.MODMODELCODE. A nonzero first CODE
    ''' gives True. No row or an OleDbException gives False.
    ''' </summary>
    Public Shared Function ModelInModule(ByVal bNewest As Boolean, ByVal calmodObj As ValleRo.RenleRo.CalModuleModel, ByVal dataConnection As IDataConnection) As Boolean
        Dim el As IDbCommand = Nothing
        ModelInModule = False
        Try
            Dim sSQL As New StringBuilder
            sSQL.Append(" SELECT CODE FROM CALMODULE")
            sSQL.Append(" WHERE MODMODELCODE= " & CType(calmodObj, ValleRo.RenleRo.ListObj).DbCode)
            ' Current rows only when bNewest is True. DeleteModuleModel passes False to see every
            ' module version.
            If bNewest Then sSQL.Append(" AND ISNEWEST = 1 AND REMOVED = 0")
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            Dim iret As Object = el.ExecuteScalar()
            If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then ModelInModule = CBool(iret)
        Catch exc As OleDb.OleDbException
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The result is False when the module is not found, the flag is NULL, or the query fails.
    ''' </summary>
    Public Shared Function GetExternalByCalModule(ByVal calModule As ValleRo.RenleRo.CalModule, ByVal dataConnection As IDataConnection) As Boolean
        Dim el As IDbCommand = Nothing
        GetExternalByCalModule = False
        Try
            Dim sSQL As New StringBuilder
            sSQL.Append(" SELECT MODULEMODEL.EXTERNALMODULE ")
            sSQL.Append(" FROM  CALMODULE INNER JOIN ")
            sSQL.Append(" MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE ")
            ' The join reads the flag from the module's model, so every module of one model gives
            ' the same answer.
            sSQL.Append(" WHERE (CALMODULE.CODE = " & CType(calModule, ValleRo.RenleRo.ListObj).DbCode & ")")
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            Dim iret As Object = el.ExecuteScalar()
            ' A bit value of 1 converts to True, and 0 converts to False.
            If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then GetExternalByCalModule = CBool(iret)
        Catch exc As OleDb.OleDbException
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' With a supervisor user, the accessibility filters are bypassed, so every current module of
    ''' the calibrator is deleted.
    ''' </summary>
    Public Sub DeleteCalibrator(ByVal calObj As ValleRo.RenleRo.Calibrator)
        ' The name and the -1 code never reach SQL. The list queries look only at Supervisor when
        ' deciding whether to append the PERSONLINK clause.
        Dim hiddenUser As New ValleRo.RenleRo.User("ADMIN", -1)
        hiddenUser.Supervisor = True
        ' The instance's own DataConnection is passed as the connection for every step.
        DeleteCalibrator(calObj, hiddenUser, DataConnection)
    End Sub

    ''' <summary>
    ''' The steps run in this order. Recommended-calibrator rows are removed first. Then every
    ''' current module this User can see is deleted. Then the soft-removed modules are fetched. Then
    ''' a supervisor-level check throws if any current module is left, meaning one hidden from User.
    ''' Only after that are accessibility rows and the calibrator itself removed. The modules
    ''' deleted before the throw are undone only if the caller rolls back its transaction.
    ''' </summary>
    Public Sub DeleteCalibrator(ByVal calObj As ValleRo.RenleRo.Calibrator, ByVal User As ValleRo.RenleRo.User, ByVal dataConnection As IDataConnection)
        Dim modules() As ValleRo.RenleRo.CalModule
        Dim mod_ As ValleRo.RenleRo.CalModule
        Dim el As IDbCommand

        ' Checking first avoids a DELETE on RECOMMENDEDCALIBRATORS when no row refers to the
        ' calibrator.
        If GetIfRecommendedCalibrator(calObj, dataConnection) Then
            DeleteRecommendedCalibrator(calObj, dataConnection)
        End If
        'remove all modules of the calibrator with user accessibility
        modules = GetModuleListByCalibrator(calObj, User)
        ' Each module goes through the full DeleteModule sequence: its ranges, its accessibility
        ' rows, then a hard or soft removal and an audit record.
        For Each mod_ In modules
            DeleteModule(mod_, dataConnection)
        Next
        ' From here on, modules holds the soft-removed module rows (REMOVED = 1, ISNEWEST = 0).
        ' These still carry this CALIBRATORCODE, so a non-empty list forces a soft removal of the
        ' calibrator further down.
        modules = GetModuleListByCalibrator(calObj, False, User)
        ' This user only switches off the accessibility filter. Its DbCode never reaches the SQL,
        ' because the PERSONLINK clause is built only for non-supervisors.
        Dim hiddenUser As New ValleRo.RenleRo.User("", 0)
        hiddenUser.Supervisor = True
        ' For example, if User sees modules A and B but module C is restricted to another group, A
        ' and B are deleted above and C makes this check throw.
        If GetModuleListByCalibrator(calObj, hiddenUser).Length > 0 Then
            ' The message key is looked up with the English sentence as the fallback. Nothing is
            ' thrown from here when every current module was visible to User.
            Throw New ValleRo.BxNoErrorMessageException(If(uiText Is Nothing, "Calibrator deletion is not possible. Some other user group may have modules which prevents calibrator deletion.", uiText.GetMessageText("err_calibrator_deletion_failed", "Calibrator deletion is not possible. Some other user group may have modules which prevents calibrator deletion.")), "")
        End If
        'remove accessibility
        el = New OleDb.OleDbCommand("DELETE FROM CALIBRATORACCESSIBILITY WHERE CALIBRATORCODE = " & CType(calObj, ValleRo.RenleRo.ListObj).DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
        ' Accessibility rows go in both outcomes, so a calibrator that is only soft-removed keeps
        ' no group rights.
        el.ExecuteNonQuery()
        'remove calibrator
        If Not GetIfInResult(calObj, dataConnection) And modules.Length = 0 Then
            ' Reached when no result references the calibrator and no soft-removed module still
            ' points at it. The non-short-circuit And evaluates GetIfInResult even when modules is
            ' non-empty.
            Dim sSQL As New StringBuilder
            Try
                sSQL.Append("DELETE FROM CALIBRATOR")
                ' The ISNEWEST = 1 condition means a calibrator row that was already soft-removed
                ' is not deleted by this statement.
                sSQL.Append(" WHERE CODE= " & CType(calObj, ValleRo.RenleRo.ListObj).DbCode & " AND ISNEWEST = 1 ")
                el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
                el.ExecuteNonQuery()

                If Not calObj Is Nothing Then
                    ' Documents are deleted only on this hard-delete path. The soft path below
                    ' keeps them.
                    DbhDocumentLink.DeleteAllDocumentsForParent(CType(calObj, ValleRo.RenleRo.ListObj).DbCode, ValtaRa.Constants.ParentTypes.CALIBRATOR, dataConnection)
                End If
            Catch exc As OleDb.OleDbException
                Try
                    ' Any OleDbException from the delete or the document cleanup falls back to
                    ' soft removal. If the delete had already succeeded, RemoveCalibrator finds no
                    ' current row, throws InvalidOperationException, and that is wrapped below.
                    RemoveCalibrator(calObj, dataConnection)
                Catch ex As Exception
                    ' Every failure of the fallback, whatever its type, reaches the caller as
                    ' BxInvalidOperationExeption.
                    Throw New ValleRo.BxInvalidOperationExeption(ex)
                End Try
            Finally
                If Not el Is Nothing Then el.Dispose()
            End Try
        Else
            ' A result reference or a soft-removed module keeps the calibrator row, which is only
            ' flagged.
            RemoveCalibrator(calObj, dataConnection)
        End If

        ' The audit record is written after either hard or soft removal. Nothing is logged when
        ' the instance was built without auditTrailLog.
        If Not auditTrailLog Is Nothing Then
            ' calObj.ToString supplies the logged text. The remaining fields are passed as empty
            ' strings.
            auditTrailLog.AddNewRecordToLog(calObj, calObj.ToString, "", ValleRo.AuditTrail.ActionNotes.Deleted, "", "", "", "", "")
        End If

    End Sub

    ''' <summary>
    ''' The soft removal touches only the current row, setting REMOVED = 1 and ISNEWEST = 0. Zero
    ''' affected rows throw InvalidOperationException, which is not wrapped because only
    ''' OleDbException is caught here.
    ''' </summary>
    Private Shared Sub RemoveCalibrator(ByVal calObj As ValleRo.RenleRo.Calibrator, ByVal dataConnection As IDataConnection)
        Dim el As IDbCommand = Nothing
        Dim sSQL As New StringBuilder
        Try
            ' Clearing ISNEWEST as well drops the row from every list that filters on ISNEWEST =
            ' 1. A second call therefore affects no rows and throws.
            sSQL.Append("UPDATE CALIBRATOR SET REMOVED = 1, ISNEWEST = 0")
            sSQL.Append(" WHERE CODE= " & CType(calObj, ValleRo.RenleRo.ListObj).DbCode & " AND ISNEWEST = 1 ")
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            ' Exactly one current row is expected. Zero rows means the calibrator was already
            ' removed or never existed.
            If el.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Sub

    Public Sub DeleteModule(ByVal modObj As ValleRo.RenleRo.CalModule)
        ' Uses the instance's DataConnection both for reading the ranges and for the deletes.
        DeleteModule(modObj, DataConnection)
    End Sub

    ''' <summary>
    ''' The steps run in this order. The module's ranges are always hard-deleted, then its
    ''' accessibility rows. The module row is hard-deleted only when no result references it;
    ''' otherwise it is only soft-removed. The ranges are read through this instance's
    ''' DataConnection, while the deletes use the dataConnection argument, so both must point at the
    ''' same database.
    ''' </summary>
    Public Sub DeleteModule(ByVal modObj As ValleRo.RenleRo.CalModule, ByVal dataConnection As IDataConnection)
        ' GetModuleRangeListByModule binds to this instance's DataConnection, not to the
        ' dataConnection argument.
        Dim modRanges() As ValleRo.RenleRo.CalModuleRange = GetModuleRangeListByModule(modObj)
        Dim modRange As ValleRo.RenleRo.CalModuleRange
        For Each modRange In modRanges
            ' Each range is hard-deleted by its code. DeleteModRange rethrows a database error
            ' unwrapped, which ends this method before the module itself is touched.
            DeleteModRange(modRange, dataConnection)
        Next

        Dim el As IDbCommand
        Dim sSQL As New StringBuilder
        ' Accessibility rows are deleted before the module, and in both the hard and soft
        ' outcomes.
        el = New OleDb.OleDbCommand("DELETE FROM CALMODULEACCESSIBILITY WHERE CALMODULECODE = " & CType(modObj, ValleRo.RenleRo.ListObj).DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
        el.ExecuteNonQuery()

        ' A module referenced by a regular, switch or scale result is only flagged, so those
        ' result rows keep a valid CALMODULECODE.
        If Not GetIfInResult(modObj, dataConnection) Then
            Try
                Dim sSQLNew As New StringBuilder
                sSQLNew.Append("DELETE FROM CALMODULE ")
                sSQLNew.Append(" WHERE CODE= " & CType(modObj, ValleRo.RenleRo.ListObj).DbCode & " AND ISNEWEST = 1 ")
                ' For example, module 15 gives DELETE FROM CALMODULE  WHERE CODE= 15 AND ISNEWEST
                ' = 1.
                el = New OleDb.OleDbCommand(sSQLNew.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
                el.ExecuteNonQuery()
                If Not modObj Is Nothing Then
                    ' Documents are deleted only on the hard-delete path.
                    DbhDocumentLink.DeleteAllDocumentsForParent(CType(modObj, ValleRo.RenleRo.ListObj).DbCode, ValtaRa.Constants.ParentTypes.CALMODULE, dataConnection)
                End If
            Catch exc As OleDb.OleDbException
                Try
                    ' This is the same fallback as in DeleteCalibrator. A failed delete or
                    ' document cleanup turns into a soft removal, and a failure there is wrapped.
                    RemoveModule(modObj, dataConnection)
                Catch ex As Exception
                    Throw New ValleRo.BxInvalidOperationExeption(ex)
                End Try
            Finally
                If Not el Is Nothing Then el.Dispose()
            End Try
        Else
            ' A module referenced by any result is kept and flagged rather than deleted.
            RemoveModule(modObj, dataConnection)
        End If

        If Not auditTrailLog Is Nothing Then
            ' The audit record is written after either outcome when an audit log was supplied.
            auditTrailLog.AddNewRecordToLog(modObj, modObj.ToString, "", ValleRo.AuditTrail.ActionNotes.Deleted, "", "", "", "", "")
        End If
    End Sub

    ''' <summary>
    ''' The module is soft-removed like RemoveCalibrator does it. Zero affected rows throw an
    ''' unwrapped InvalidOperationException.
    ''' </summary>
    Private Shared Sub RemoveModule(ByVal modObj As ValleRo.RenleRo.CalModule, ByVal dataConnection As IDataConnection)
        Dim el As IDbCommand = Nothing
        Dim sSQL As New StringBuilder
        Try
            ' The removed row keeps its CALIBRATORCODE. GetModuleListByCalibrator with bNewest
            ' False finds it again, and that is how DeleteCalibrator decides to soft-remove the
            ' calibrator.
            sSQL.Append("UPDATE CALMODULE SET REMOVED = 1, ISNEWEST = 0")
            sSQL.Append(" WHERE CODE= " & CType(modObj, ValleRo.RenleRo.ListObj).DbCode & " AND ISNEWEST = 1 ")
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            ' Zero rows means no current module row carries that code.
            If el.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one MODRANGE row by its code. A code with no row affects nothing and raises nothing.
    ''' </summary>
    Public Shared Sub DeleteModRange(ByVal rangeObj As ValleRo.RenleRo.CalModuleRange, ByVal dataConnection As IDataConnection)
        Dim el As IDbCommand = Nothing
        Try
            Dim sSQL As New StringBuilder
            sSQL.Append(" DELETE FROM MODRANGE WHERE CODE= " & CType(rangeObj, ValleRo.RenleRo.ListObj).DbCode)
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            ' The same exception object is rethrown unwrapped, unlike most delete helpers here.
            Throw exc
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' For a type other than Calibrator or CalibratorModel, the statement ends at WHERE and fails.
    ''' That failure is swallowed, giving False. A found row counts through CBool of its CODE.
    ''' </summary>
    Public Shared Function GetIfRecommendedCalibrator(ByVal Obj As ValleRo.RenleRo.Base, ByVal dataConnection As IDataConnection) As Boolean
        Dim el As IDbCommand = Nothing
        GetIfRecommendedCalibrator = False
        Try
            Dim sSQL As New StringBuilder
            ' WHERE is appended unconditionally. The branches below supply the condition that
            ' follows it.
            sSQL.Append("SELECT CODE FROM RECOMMENDEDCALIBRATORS WHERE")
            If TypeOf Obj Is ValleRo.RenleRo.Calibrator Then
                sSQL.Append(" CALIBRATORCODE = " & CType(Obj, ValleRo.RenleRo.ListObj).DbCode)
            ElseIf TypeOf Obj Is ValleRo.RenleRo.CalibratorModel Then
                ' A calibrator model is matched through CALIBRATORMODELCODE, a calibrator through
                ' CALIBRATORCODE.
                sSQL.Append(" CALIBRATORMODELCODE = " & CType(Obj, ValleRo.RenleRo.ListObj).DbCode)
            End If
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            Dim iret As Object = el.ExecuteScalar()
            ' For example, a first CODE of 3 gives True. No row leaves the result False.
            If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then GetIfRecommendedCalibrator = CBool(iret)
        Catch exc As OleDb.OleDbException
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' obj must be a Calibrator or a CalibratorModel. Any other type sends a DELETE without a WHERE
    ''' clause.
    ''' </summary>
    Public Shared Sub DeleteRecommendedCalibrator(ByVal obj As ValleRo.RenleRo.Base, ByVal dataConnection As IDataConnection)
        Dim sSql As New StringBuilder
        sSql.Append("DELETE FROM RECOMMENDEDCALIBRATORS ")
        If TypeOf obj Is ValleRo.RenleRo.Calibrator Then
            ' For example, calibrator 7 gives DELETE FROM RECOMMENDEDCALIBRATORS  WHERE
            ' CALIBRATORCODE = 7.
            sSql.Append(" WHERE CALIBRATORCODE = " & CType(obj, ValleRo.RenleRo.ListObj).DbCode)
        ElseIf TypeOf obj Is ValleRo.RenleRo.CalibratorModel Then
            sSql.Append(" WHERE CALIBRATORMODELCODE = " & CType(obj, ValleRo.RenleRo.ListObj).DbCode)
        End If
        Dim el As IDbCommand
        el = New OleDb.OleDbCommand(sSql.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
        Try
            ' The affected count is ignored, so zero matching rows is not an error.
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            ' The command is disposed after success and after a wrapped throw.
            el.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' References to the calibrator's old code are moved to nNewCode. The other Update methods
    ''' below do the same for their own tables.
    ''' </summary>
    Public Shared Sub UpdateRecommendedCalibrator(ByVal calObj As ValleRo.RenleRo.Calibrator, ByVal nNewCode As Integer, ByVal dataConnection As IDataConnection)
        Dim sSQL As New StringBuilder
        Dim el As IDbCommand = Nothing
        ' For example, old code 7 and nNewCode 30 give UPDATE RECOMMENDEDCALIBRATORS SET
        ' CALIBRATORCODE = 30 WHERE CALIBRATORCODE = 7.
        sSQL.Append(" UPDATE RECOMMENDEDCALIBRATORS SET CALIBRATORCODE = " & nNewCode)
        sSQL.Append(" WHERE CALIBRATORCODE = " & CType(calObj, ValleRo.RenleRo.ListObj).DbCode & "")
        Try
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            ' Every recommended row of the old code is moved. Zero rows is not treated as an
            ' error.
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The result is True when a current module is attached. It uses the same CBool-of-CODE rule as
    ''' ModelInCalibrator.
    ''' </summary>
    Public Shared Function GetIfModules(ByVal calObj As ValleRo.RenleRo.Calibrator, ByVal dataConnection As IDataConnection) As Boolean
        Dim el As IDbCommand = Nothing
        GetIfModules = False
        Try
            Dim sSQL As New StringBuilder
            sSQL.Append(" SELECT CODE FROM CALMODULE WHERE")
            sSQL.Append(" (CALIBRATORCODE = " & CType(calObj, ValleRo.RenleRo.ListObj).DbCode)
            ' Only current, non-removed modules count. Soft-removed modules that still hold the
            ' calibrator code do not make this True.
            sSQL.Append(" AND ISNEWEST = 1 AND REMOVED = 0)")
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            Dim iret As Object = el.ExecuteScalar()
            ' A first CODE of 0 would give False, the same as no row.
            If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then GetIfModules = CBool(iret)
        Catch exc As OleDb.OleDbException
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Only current modules move to nNewCode. Removed and historical module rows keep the old
    ''' calibrator code.
    ''' </summary>
    Public Shared Sub UpdateCalibratorForModule(ByVal calObj As ValleRo.RenleRo.Calibrator, ByVal nNewCode As Integer, ByVal dataConnection As IDataConnection)
        Dim sSQL As New StringBuilder
        Dim el As IDbCommand = Nothing
        With sSQL
            ' For example, old calibrator 7 and nNewCode 30 move each current module with
            ' CALIBRATORCODE 7 to 30.
            .Append("UPDATE CALMODULE SET CALIBRATORCODE = " & nNewCode)
            .Append(" WHERE (CALIBRATORCODE = " & CType(calObj, ValleRo.RenleRo.ListObj).DbCode)
            .Append(" AND ISNEWEST = 1 AND REMOVED = 0)")
        End With

        Try
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            el.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' All ranges of the old module code move to nNewCode, with no version filter.
    ''' </summary>
    Public Shared Sub UpdateModuleForModRange(ByVal modObj As ValleRo.RenleRo.CalModule, ByVal nNewCode As Integer, ByVal dataConnection As IDataConnection)
        Dim sSQL As New StringBuilder
        Dim el As IDbCommand = Nothing
        ' For example, module 15 and nNewCode 40 move every range of 15 to 40, whatever the module
        ' row's state.
        sSQL.Append("UPDATE MODRANGE SET CALMODULECODE = " & nNewCode)
        sSQL.Append(" WHERE CALMODULECODE  = " & CType(modObj, ValleRo.RenleRo.ListObj).DbCode)
        Try
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Every STDRANGE row of the module's model is copied into MODRANGE for this module, with
    ''' CALMODULECODE set to the module code and ISMANUFSPEC to 1. Nothing is inserted when the
    ''' model has no standard ranges.
    ''' </summary>
    Public Shared Sub AddModRangeFromStdRange(ByVal modObj As ValleRo.RenleRo.CalModule, ByVal dataConnection As IDataConnection)
        Dim sSQL As New StringBuilder
        Dim el As IDbCommand = Nothing
        Dim rdStdr As IDataReader = Nothing
        Dim ninx As Integer
        Dim bFirstRecord As Boolean

        With sSQL
            ' This SELECT list fixes the column order of every INSERT built below. A column added
            ' here is copied automatically, unless it is one of the three skipped names.
            .Append("SELECT STDRANGE.CODE, STDRANGE.MODULEMODELCODE, STDRANGE.CALIBRATORMODELCODE, STDRANGE.RANGENAME, STDRANGE.QUANTITYCODE, ")
            .Append(" STDRANGE.DIOMCODE, STDRANGE.RANGE0, STDRANGE.RANGE100, STDRANGE.RANGEUNITCODE, STDRANGE.PTYPECODE, ")
            .Append(" STDRANGE.TEMPSCALECODE, STDRANGE.STYPECODE, STDRANGE.RJMODECODE, STDRANGE.RJVALUE, STDRANGE.RJUNITCODE, ")
            .Append(" STDRANGE.WIRECOUNTCODE, STDRANGE.EXTSTYPECODE, STDRANGE.EXTWIRECOUNTCODE, STDRANGE.MINOPTEMP, STDRANGE.MAXOPTEMP, ")
            .Append(" STDRANGE.MINREFTEMP, STDRANGE.MAXREFTEMP, STDRANGE.TEMPCOEFF, STDRANGE.TEMPCOEFFRESOLUTION, STDRANGE.TEMPUNITCODE, ")
            .Append(" STDRANGE.BASEERROR, STDRANGE.BASEERRORRESOLUTION, STDRANGE.RELATIVEERROR, STDRANGE.RELATIVEERRORRESOLUTION, ")
            .Append(" STDRANGE.SUPERPOSMETHODCODE, STDRANGE.SPECFORMCODE FROM CALMODULE INNER JOIN ")
            .Append(" MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE INNER JOIN")
            .Append(" STDRANGE ON MODULEMODEL.CODE = STDRANGE.MODULEMODELCODE")
            ' CALIBRATORMODELCODE is selected but never filtered, so every standard range of the
            ' module model is copied, whichever calibrator model it names.
            .Append(" WHERE (CALMODULE.CODE = " & CType(modObj, ValleRo.RenleRo.ListObj).DbCode & ")")
        End With

        Try
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            rdStdr = el.ExecuteReader(CommandBehavior.SingleResult)
            ' The first row is the one that writes the column names.
            bFirstRecord = True
            ' Each entry is one row's values text, ending with a comma, in the column order of
            ' sFieldsList.
            Dim valuesLists As New Collection
            Dim sFieldsList As New StringBuilder
            Dim sValuesList As New StringBuilder
            Do While rdStdr.Read()
                ' Resetting Length reuses the builder for the next row without keeping the
                ' previous values.
                sValuesList.Length = 0
                ' Columns are walked by ordinal, so names and values are appended in the same
                ' order.
                For ninx = 0 To rdStdr.FieldCount - 1
                    ' CODE, MODULEMODELCODE and CALIBRATORMODELCODE are left out. The INSERT
                    ' supplies CALMODULECODE instead of the model keys, and CODE is omitted from
                    ' the column list.
                    If rdStdr.GetName(ninx) <> "CODE" AndAlso rdStdr.GetName(ninx) <> "MODULEMODELCODE" AndAlso rdStdr.GetName(ninx) <> "CALIBRATORMODELCODE" Then
                        ' The column list is built from the first row only. Every row of the same
                        ' reader has the same column order, so each values list lines up with it.
                        If bFirstRecord Then
                            With sFieldsList
                                .Append(rdStdr.GetName(ninx))
                                .Append(",")
                            End With
                        End If
                        ' GetValue is read once for the test and again for the literal, both for
                        ' the same ordinal of the current row.
                        If Not IsDBNull(rdStdr.GetValue(ninx)) Then
                            With sValuesList
                                If TypeOf (rdStdr.GetValue(ninx)) Is String Then
                                    ' A string becomes an N'...' Unicode literal after
                                    ' DuplicateApostrophe.
                                    .Append("N'" & ValleRo.Helpers.DuplicateApostrophe(CType(rdStdr.GetValue(ninx), String)) & "'")
                                Else
                                    ' Other values are turned into text in the current culture.
                                    ' Commas then become points, so a value written 0,25 reaches
                                    ' the SQL as 0.25.
                                    .Append(sSQLDecimalPoint(CType(rdStdr.GetValue(ninx), String)))
                                End If
                                .Append(",")
                            End With
                        Else
                            ' NULL is written as the SQL keyword, which keeps the value count
                            ' equal to the column count.
                            sValuesList.Append("NULL,")
                        End If
                    End If
                Next
                ' From here on, later rows add only values. sFieldsList stays as the first row
                ' left it.
                bFirstRecord = False
                ' The values are stored as plain text, because the reader must be closed before
                ' any INSERT can run.
                valuesLists.Add(sValuesList.ToString())
            Loop
            ' The reader is closed before the inserts. They run on the same connection and
            ' transaction, and a connection with an open reader refuses further commands.
            rdStdr.Close()
            ' Skips the insert loop when the module's model has no standard ranges.
            If valuesLists.Count > 0 Then
                For Each par As String In valuesLists
                    ' Both lists end with a comma, so appending CALMODULECODE and ISMANUFSPEC
                    ' completes them. For example, "RANGENAME,QUANTITYCODE," becomes
                    ' "RANGENAME,QUANTITYCODE,CALMODULECODE,ISMANUFSPEC".
                    el = New OleDb.OleDbCommand("INSERT INTO MODRANGE (" & sFieldsList.ToString() & "CALMODULECODE,ISMANUFSPEC) VALUES(" & par & CType(modObj, ValleRo.RenleRo.ListObj).DbCode & ",1)", dataConnection.DbConnection, dataConnection.DbTransaction)
                    ' For example, for module 15 with fields "RANGENAME,RANGE0," and values
                    ' "N'Low',0,", the statement is INSERT INTO MODRANGE
                    ' (RANGENAME,RANGE0,CALMODULECODE,ISMANUFSPEC) VALUES(N'Low',0,15,1).
                    el.ExecuteNonQuery()
                    ' Each INSERT command is disposed right away, and the variable is reassigned
                    ' on the next pass.
                    el.Dispose()
                Next
            End If
        Catch exc As OleDb.OleDbException
            ' Database errors from either the read or an insert are wrapped. Earlier inserts stay
            ' in the caller's transaction.
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            ' The IsClosed test avoids a second Close when the reader was already closed before
            ' the inserts.
            If Not rdStdr Is Nothing AndAlso Not rdStdr.IsClosed Then rdStdr.Close()
            ' Disposes the last command assigned, whether that is the SELECT or the final INSERT.
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Every comma is replaced by a point, so "12,75" becomes "12.75". A string without commas
    ''' comes back unchanged.
    ''' </summary>
    Private Shared Function sSQLDecimalPoint(ByVal sValue As String) As String
        ' InStr is 1-based, and Mid overwrites one character at that position. For example, "1,5"
        ' finds the comma at 2 and becomes "1.5", and the loop ends when InStr returns 0.
        Do While InStr(sValue, ",") > 0
            Mid(sValue, InStr(sValue, ","), 1) = "."
        Loop
        Return sValue
    End Function

    ''' <summary>
    ''' The checks run in the order regular, switch, scale and stop at the first True. cal must be a
    ''' Calibrator or a CalModule for the lookups to be filtered.
    ''' </summary>
    Public Shared Function GetIfInResult(ByVal cal As ValleRo.RenleRo.Base, ByVal dataConnection As IDataConnection) As Boolean
        ' Each helper swallows its own OleDbException. A failing lookup therefore counts as not
        ' referenced, and the next table is tried.
        GetIfInResult = InRegularResult(cal, dataConnection)
        If Not GetIfInResult Then
            GetIfInResult = InSwitchResult(cal, dataConnection)
        End If
        If Not GetIfInResult Then
            GetIfInResult = InScaleResult(cal, dataConnection)
        End If
    End Function

    Private Shared Function InRegularResult(ByVal cal As ValleRo.RenleRo.Base, ByVal dataConnection As IDataConnection) As Boolean
        Dim el As IDbCommand = Nothing
        InRegularResult = False
        Try
            Dim sSQL As New StringBuilder
            ' Without a Calibrator or a CalModule no WHERE is appended, and the first CODE of the
            ' whole table decides the result.
            sSQL.Append(" SELECT CODE FROM REGULARRESULTPOINTREFERENCES")
            If TypeOf (cal) Is ValleRo.RenleRo.Calibrator Then
                sSQL.Append(" WHERE REGULARRESULTPOINTREFERENCES.CALIBRATORCODE = ")
                sSQL.Append(CType(cal, ValleRo.RenleRo.Calibrator).DbCode)
            ElseIf TypeOf (cal) Is ValleRo.RenleRo.CalModule Then
                sSQL.Append(" WHERE REGULARRESULTPOINTREFERENCES.CALMODULECODE = ")
                sSQL.Append(CType(cal, ValleRo.RenleRo.CalModule).DbCode)
            End If
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            Dim iret As Object = el.ExecuteScalar()
            ' True when the first matching reference row has a nonzero CODE.
            If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then InRegularResult = CBool(iret)
        Catch exc As OleDb.OleDbException
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The same pattern as InRegularResult, on SWITCHRESULTPOINTREFERENCES, with the same
    ''' swallowing of OleDbException.
    ''' </summary>
    Private Shared Function InSwitchResult(ByVal cal As ValleRo.RenleRo.Base, ByVal dataConnection As IDataConnection) As Boolean
        Dim el As IDbCommand = Nothing
        InSwitchResult = False
        Try
            Dim sSQL As New StringBuilder
            sSQL.Append(" SELECT CODE FROM SWITCHRESULTPOINTREFERENCES")
            If TypeOf (cal) Is ValleRo.RenleRo.Calibrator Then
                sSQL.Append(" WHERE SWITCHRESULTPOINTREFERENCES.CALIBRATORCODE = ")
                sSQL.Append(CType(cal, ValleRo.RenleRo.Calibrator).DbCode)
            ElseIf TypeOf (cal) Is ValleRo.RenleRo.CalModule Then
                sSQL.Append(" WHERE SWITCHRESULTPOINTREFERENCES.CALMODULECODE = ")
                sSQL.Append(CType(cal, ValleRo.RenleRo.CalModule).DbCode)
            End If
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            Dim iret As Object = el.ExecuteScalar()
            If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then InSwitchResult = CBool(iret)
        Catch exc As OleDb.OleDbException
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' A calibrator is matched as a weight set through WEIGHTSETCODE, and a module as a single
    ''' weight through WEIGHTCODE.
    ''' </summary>
    Private Shared Function InScaleResult(ByVal cal As ValleRo.RenleRo.Base, ByVal dataConnection As IDataConnection) As Boolean
        Dim el As IDbCommand = Nothing
        InScaleResult = False
        Try
            Dim sSQL As New StringBuilder
            ' The table is SCALEWEIGHT, and calibrators and modules are looked up through
            ' different columns of it.
            sSQL.Append(" SELECT CODE FROM  SCALEWEIGHT")
            If TypeOf (cal) Is ValleRo.RenleRo.Calibrator Then
                sSQL.Append(" WHERE (SCALEWEIGHT.WEIGHTSETCODE = ")
                sSQL.Append(CType(cal, ValleRo.RenleRo.Calibrator).DbCode)
                sSQL.Append(")")
            ElseIf TypeOf (cal) Is ValleRo.RenleRo.CalModule Then
                sSQL.Append(" WHERE (SCALEWEIGHT.WEIGHTCODE = ")
                sSQL.Append(CType(cal, ValleRo.RenleRo.CalModule).DbCode)
                sSQL.Append(")")
            End If
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            Dim iret As Object = el.ExecuteScalar()
            ' A nonzero first CODE gives True. No row or a swallowed database error gives False.
            If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then InScaleResult = CBool(iret)
        Catch exc As OleDb.OleDbException
        Finally
            If Not el Is Nothing Then el.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The code of the last row read is returned, or 0 when there is none.
    ''' </summary>
    Private Function GetEntityCode(ByVal procObj As ValleRo.RenleRo.CalProcedure, ByVal entityRole As ValtaRa.Constants.EntityRoles) As Integer
        cmdGetEntityCode.Connection = DataConnection.DbConnection
        cmdGetEntityCode.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim nReturn As Integer
        Try
            ' The parameters are set by name, but OleDb binds them in their added order,
            ' ENTITYROLECODE then CODE. The resource SQL must place its placeholders in that
            ' order.
            cmdGetEntityCode.Parameters("CODE").Value = procObj.DbCode
            cmdGetEntityCode.Parameters("ENTITYROLECODE").Value = CInt(entityRole)
            dbReader = cmdGetEntityCode.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                ' Each row overwrites nReturn, and a NULL CODE would make CType throw.
                nReturn = CType(dbReader.Item("CODE"), Integer)
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return nReturn
    End Function

    ''' <summary>
    ''' The text is "MODEL-" followed by calobj.ToString(). The model name comes from two lookups,
    ''' calibrator code to CALMODELCODE, then CALMODELCODE to MODEL.
    ''' </summary>
    Public Function ObjectKeyFieldValue(ByVal calobj As ValleRo.RenleRo.Calibrator, ByVal dataConnection As IDataConnection) As String
        ' For example, a calibrator whose CALMODELCODE is 4, where model 4 is named X, gives "X-"
        ' followed by calobj.ToString().
        Return DbhGeneral.GetValueWhereX(DbhGeneral.GetValueWhereX(calobj.Code, "CALMODELCODE", "CALIBRATOR", "CODE", dataConnection), "MODEL", "CALMODEL", "CODE", dataConnection) & "-" & calobj.ToString()
    End Function
    ''' <summary>
    ''' This builds the same "MODEL-" key for modules, through MODMODELCODE and MODULEMODEL.
    ''' </summary>
    Public Function ObjectKeyFieldValue(ByVal calModuleobj As ValleRo.RenleRo.CalModule, ByVal dataConnection As IDataConnection) As String
        ' The module key is resolved through MODMODELCODE, then MODULEMODEL.MODEL, with the same
        ' hyphen separator.
        Return DbhGeneral.GetValueWhereX(DbhGeneral.GetValueWhereX(calModuleobj.Code, "MODMODELCODE", "CALMODULE", "CODE", dataConnection), "MODEL", "MODULEMODEL", "CODE", dataConnection) & "-" & calModuleobj.ToString()
    End Function

    Public Function ObjectKeyFieldValue(ByVal calModRngobj As ValleRo.RenleRo.CalModuleRange, ByVal dataConnection As IDataConnection) As String
        ' Ranges, calibrator models and module models use their own text, with no model prefix.
        Return calModRngobj.ToString()
    End Function

    Public Function ObjectKeyFieldValue(ByVal calModelobj As ValleRo.RenleRo.CalibratorModel, ByVal dataConnection As IDataConnection) As String
        Return calModelobj.ToString()
    End Function

    Public Function ObjectKeyFieldValue(ByVal calModuleModelobj As ValleRo.RenleRo.CalModuleModel, ByVal dataConnection As IDataConnection) As String
        Return calModuleModelobj.ToString()
    End Function

    ''' <summary>
    ''' queryObj must be a QueryCalibratorBase, or the cast throws before any SQL runs. Its SQL must
    ''' return every column CreateCalibratorByReader reads.
    ''' </summary>
    Public Function GetCalibratorsByQuery(ByVal queryObj As ValleRo.RenleRo.QueryBase, ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.Calibrator()
        Dim ArrList As New ArrayList
        Dim queryCommand As IDbCommand
        Dim dbReader As IDataReader = Nothing
        ' The user is handed to the query object before its SQL is requested, so GetSQL sees it.
        CType(queryObj, ElreTix.Calibrator.QueryCalibratorBase).SetUser(User)
        queryCommand = New OleDb.OleDbCommand(queryObj.GetSQL(Nothing), DataConnection.DbConnection, DataConnection.DbTransaction)
        Try
            dbReader = queryCommand.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                ' Each row is keyed by the CODE column of the query's result.
                ArrList.Add(CreateCalibratorByReader("CODE", dbReader, DataConnection))
            End While
        Catch exc As OleDb.OleDbException
            exc.ToString()
            Throw exc
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
            ' The command is disposed on every path, after the reader is closed.
            queryCommand.Dispose()
        End Try
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.Calibrator)), ValleRo.RenleRo.Calibrator())
    End Function

    ''' <summary>
    ''' The reader must supply MODEL, SERNO, DESCRIPTION, DUEDATE, ISACTIVE, ISWEIGHTSET,
    ''' MODULEDUEDATE and the sCodeField column. Queries without a module date select NULL AS
    ''' MODULEDUEDATE for this reason. The item text is "MODEL - SERNO".
    ''' </summary>
    Public Function CreateCalibratorByReader(ByVal sCodeField As String, ByRef dbReader As IDataReader, ByVal dataConnection As IDataConnection) As ValleRo.RenleRo.Calibrator
        ' For example, MODEL C1 and SERNO 100 give "C1 - 100". The key comes from the column named
        ' by sCodeField.
        Dim calbtr As New ValleRo.RenleRo.Calibrator(dbReader("MODEL").ToString() & " - " & dbReader("SERNO").ToString(), CType(dbReader(sCodeField), Integer))
        ' A NULL DESCRIPTION gives an empty tip, and the due date may then be appended to it.
        calbtr.Tip = dbReader("DESCRIPTION").ToString()
        ' The due date is added to the tip in the current culture's short date format.
        If Not IsDBNull(dbReader("DUEDATE")) Then calbtr.Tip &= ": " & Format(dbReader("DUEDATE"), "Short Date")
        ' Only an explicit False ISACTIVE picks an inactive image. A NULL ISACTIVE is treated as
        ' active for the image.
        If Not IsDBNull(dbReader("ISACTIVE")) AndAlso Not dbReader("ISACTIVE") Then
            If Not IsDBNull(dbReader("ISWEIGHTSET")) AndAlso dbReader("ISWEIGHTSET") Then
                calbtr.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_WEIGHT_SET)
            Else
                ' An inactive calibrator whose ISWEIGHTSET is False or NULL gets
                ' INACTIVE_CALIBRATOR.
                calbtr.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_CALIBRATOR)
            End If
        Else
            ' Active weight sets get WEIGHT_SET. Other active calibrators keep the default image.
            If Not IsDBNull(dbReader("ISWEIGHTSET")) AndAlso dbReader("ISWEIGHTSET") Then calbtr.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_SET)
        End If

        ' Due state is checked first against today, then against the limit date from the delegate.
        ' For example, with the limit ten days ahead, a due date three days back gives DueExceeded
        ' and one three days ahead gives DueLimitExceeded. One fifteen days ahead leaves the state
        ' unset. The calibrator date counts only while ISACTIVE is set, and the module date counts
        ' regardless of it. ISACTIVE must not be NULL when DUEDATE is set, because CBool of DBNull
        ' throws.
        If (Not IsDBNull(dbReader("DUEDATE")) AndAlso CBool(dbReader("ISACTIVE")) AndAlso CDate(dbReader("DUEDATE")) < Today) Or _
          (Not IsDBNull(dbReader("MODULEDUEDATE")) AndAlso CDate(dbReader("MODULEDUEDATE")) < Today) Then
            ' Either date before today gives OVERDUED. MODULEDUEDATE can therefore mark a
            ' calibrator overdue even when the calibrator is inactive.
            calbtr.DueState = ValleRo.RenleRo.DueStatus.OVERDUED

        ElseIf Not getCalibratorDueLimitDate Is Nothing Then
            ' A date equal to the limit still counts, because the test is <=. The
            ' non-short-circuit Or evaluates both sides, so the delegate can run twice per row.
            If (Not IsDBNull(dbReader("DUEDATE")) AndAlso CBool(dbReader("ISACTIVE")) AndAlso CDate(dbReader("DUEDATE")) <= getCalibratorDueLimitDate()) Or _
              (Not IsDBNull(dbReader("MODULEDUEDATE")) AndAlso CDate(dbReader("MODULEDUEDATE")) <= getCalibratorDueLimitDate()) Then

                ' Rows that match neither test keep whatever DueState the Calibrator constructor
                ' gave them.
                calbtr.DueState = ValleRo.RenleRo.DueStatus.DUEFOR
            End If
        End If

        Return calbtr
    End Function

    ''' <summary>
    ''' queryObj must be a QueryCalibratorModuleBase. sCodeField names the column that becomes the
    ''' module code.
    ''' </summary>
    Public Function GetCalibratorModulesByQuery(ByVal sCodeField As String, ByVal queryObj As ValleRo.RenleRo.QueryBase, ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.CalModule()
        Dim ArrList As New ArrayList
        Dim queryCommand As IDbCommand
        Dim dbReader As IDataReader = Nothing
        ' The cast also fixes the query type. A non-module query throws before any SQL is built.
        CType(queryObj, ElreTix.Calibrator.QueryCalibratorModuleBase).SetUser(User)
        queryCommand = New OleDb.OleDbCommand(queryObj.GetSQL(Nothing), DataConnection.DbConnection, DataConnection.DbTransaction)
        Try
            dbReader = queryCommand.ExecuteReader(CommandBehavior.SingleResult)
            While dbReader.Read()
                ' sCodeField decides which result column becomes each module's key.
                ArrList.Add(CreateCalibratorModuleByReader(sCodeField, dbReader, DataConnection))
            End While
        Catch exc As OleDb.OleDbException
            exc.ToString()
            Throw exc
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
            queryCommand.Dispose()
        End Try
        Return CType(ArrList.ToArray(GetType(ValleRo.RenleRo.CalModule)), ValleRo.RenleRo.CalModule())
    End Function

    ''' <summary>
    ''' EXTERNALMODULE is converted with CType at construction, so a NULL there throws. ISACTIVE
    ''' must not be NULL when DUEDATE is set, for the same CBool reason as for calibrators.
    ''' </summary>
    Public Function CreateCalibratorModuleByReader(ByVal sCodeField As String, ByRef dbReader As IDataReader, ByVal dataConnection As IDataConnection) As ValleRo.RenleRo.CalModule
        ' The third argument is the external flag. The constructor receives it before any image is
        ' chosen.
        Dim calmod As New ValleRo.RenleRo.CalModule(dbReader("MODEL").ToString() & " - " & dbReader("SERNO").ToString(), CType(dbReader(sCodeField), Integer), CType(dbReader("EXTERNALMODULE"), Boolean))
        calmod.Tip = dbReader("DESCRIPTION").ToString()
        If Not IsDBNull(dbReader("DUEDATE")) Then calmod.Tip = calmod.Tip & ": " & Format(dbReader("DUEDATE"), "Short Date")
        ' The image is chosen by the first matching rule. An inactive external module takes
        ' precedence over an inactive EXTMODULE type. The EXTMODULE type code is shown as a weight
        ' module, the same test IsWeightModule uses.
        If Not IsDBNull(dbReader("ISACTIVE")) AndAlso Not dbReader("ISACTIVE") Then
            ' An inactive external module gets INACTIVE_MOD_EXT whatever its TYPECODE.
            If Not IsDBNull(dbReader("EXTERNALMODULE")) AndAlso CBool(dbReader("EXTERNALMODULE")) Then
                calmod.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_MOD_EXT)
            ElseIf Not IsDBNull(dbReader("TYPECODE")) AndAlso CInt(dbReader("TYPECODE")) = ValtaRa.Constants.ModuleTypes.WEIGHT Then
                calmod.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_WEIGHT)
            Else
                ' Inactive modules that are neither external nor of the weight type get
                ' INACTIVE_MOD_INT.
                calmod.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_MOD_INT)
            End If
        ElseIf Not IsDBNull(dbReader("TYPECODE")) AndAlso CInt(dbReader("TYPECODE")) = ValtaRa.Constants.ModuleTypes.WEIGHT Then
            ' Active modules that are not of the weight type keep the default image, including
            ' active external ones.
            calmod.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT)
        End If

        ' Only the module's own DUEDATE counts, and only for active modules. The limit check runs
        ' only when the delegate was supplied.
        If Not IsDBNull(dbReader("DUEDATE")) AndAlso CBool(dbReader("ISACTIVE")) AndAlso CDate(dbReader("DUEDATE")) < Today Then
            ' Unlike calibrators, a module has no second date. MODULEDUEDATE is not read here.
            calmod.DueState = ValleRo.RenleRo.DueStatus.OVERDUED
        ElseIf Not getCalibratorDueLimitDate Is Nothing AndAlso Not IsDBNull(dbReader("DUEDATE")) AndAlso CBool(dbReader("ISACTIVE")) AndAlso CDate(dbReader("DUEDATE")) <= getCalibratorDueLimitDate() Then
            ' AndAlso short-circuits, so the delegate runs at most once per module row. A due date
            ' equal to the limit counts as DUEFOR.
            calmod.DueState = ValleRo.RenleRo.DueStatus.DUEFOR
        End If

        Return calmod
    End Function

    ''' <summary>
    ''' Code is a calibrator code. Every CALMODULE row attached to it is switched, including removed
    ''' and historical rows, since ISNEWEST is not filtered.
    ''' </summary>
    Public Sub UpdateModuleActivation(ByVal bActive As Boolean, ByVal Code As Integer)
        Dim el As IDbCommand = Nothing
        Try
            Dim sSQL As New StringBuilder
            With sSQL
                .Append("UPDATE CALMODULE SET ISACTIVE = ")
                ' For example, bActive True and Code 7 give UPDATE CALMODULE SET ISACTIVE = 1
                ' WHERE CALIBRATORCODE = 7.
                If bActive Then .Append("1") Else .Append("0")
                .Append(" WHERE CALIBRATORCODE = ")
                .Append(Code)
            End With
            el = New OleDb.OleDbCommand(sSQL.ToString(), DataConnection.DbConnection, DataConnection.DbTransaction)
            ' The affected count is ignored, so a calibrator with no modules passes silently.
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' OleDb binds ? placeholders by position, not by name. The SQL must therefore list its
    ''' placeholders in the collection order CODE, SERNO, MODELCODE1, MODELCODE2. The model code is
    ''' passed twice because the statement uses it twice. The result is True when any row comes
    ''' back.
    ''' </summary>
    Public Function IsExistingCalibrator(ByVal calCode As Integer, ByVal calModelCode As Integer, ByVal serNo As String) As Boolean
        IsExistingCalibrator = False
        cmdGetExistingCalibrator.Connection = DataConnection.DbConnection
        cmdGetExistingCalibrator.Transaction = DataConnection.DbTransaction
        cmdGetExistingCalibrator.Parameters.Item("CODE").Value = calCode
        cmdGetExistingCalibrator.Parameters.Item("MODELCODE1").Value = calModelCode
        cmdGetExistingCalibrator.Parameters.Item("MODELCODE2").Value = calModelCode
        cmdGetExistingCalibrator.Parameters.Item("SERNO").Value = serNo
        ' ExecuteScalar returns the first column of the first row, or Nothing when no row matches.
        Dim iret As Object = cmdGetExistingCalibrator.ExecuteScalar()
        ' Any non-NULL first value counts as existing, whatever that value is.
        If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then IsExistingCalibrator = True
    End Function

    ''' <summary>
    ''' The same positional binding applies. The parameters are in the order CODE, SERNO,
    ''' MODELCODE1, MODELCODE2, and the model code fills both model slots.
    ''' </summary>
    Public Function IsExistingCalibratorModule(ByVal modCode As Integer, ByVal modModelCode As Integer, ByVal serNo As String) As Boolean
        IsExistingCalibratorModule = False
        cmdGetExistingCalibratorModule.Connection = DataConnection.DbConnection
        cmdGetExistingCalibratorModule.Transaction = DataConnection.DbTransaction
        cmdGetExistingCalibratorModule.Parameters.Item("CODE").Value = modCode
        cmdGetExistingCalibratorModule.Parameters.Item("MODELCODE1").Value = modModelCode
        cmdGetExistingCalibratorModule.Parameters.Item("MODELCODE2").Value = modModelCode
        cmdGetExistingCalibratorModule.Parameters.Item("SERNO").Value = serNo
        ' The check is the same as for calibrators: any non-NULL first value means the module
        ' exists.
        Dim iret As Object = cmdGetExistingCalibratorModule.ExecuteScalar()
        If Not iret Is Nothing AndAlso iret IsNot DBNull.Value Then IsExistingCalibratorModule = True
    End Function

    ''' <summary>
    ''' The result is True only for a numeric result above 0, so NULL, no row or 0 all give False.
    ''' </summary>
    Public Function IsScaleWithModRange(ByVal modCode As Integer) As Boolean
        IsScaleWithModRange = False
        cmdGetIsScaleWithModRange.Connection = DataConnection.DbConnection
        cmdGetIsScaleWithModRange.Transaction = DataConnection.DbTransaction
        cmdGetIsScaleWithModRange.Parameters.Item("CODE").Value = modCode
        Dim iret As Object = cmdGetIsScaleWithModRange.ExecuteScalar()
        ' For example, a result of 2 gives True and 0 gives False. A non-numeric value gives False
        ' without CInt being tried.
        If Not iret Is Nothing AndAlso iret IsNot DBNull.Value AndAlso IsNumeric(iret) AndAlso CInt(iret) > 0 Then IsScaleWithModRange = True
    End Function

    ''' <summary>
    ''' The group names are joined with ", ", so two groups A and B give "A, B". Non-supervisors
    ''' asking for site groups only get the site query. A database error returns "", the same as
    ''' having no groups.
    ''' </summary>
    Public Function GetCalibratorAccessibility(ByVal calCode As Integer, ByVal User As ValleRo.RenleRo.User, ByVal bOnlySiteGroups As Boolean) As String
        Dim dbReader As IDataReader = Nothing
        Dim el As IDbCommand = Nothing
        Dim sReturn As String = ""
        Dim sSeparator As String = ""
        Try
            ' Supervisors always get the full group list, even when bOnlySiteGroups is True.
            If bOnlySiteGroups AndAlso Not User.Supervisor Then
                ' The site query text is built by DbhUser from the table name, key column, code
                ' and user.
                Dim sSql As String = DbhUser.BuildSiteAccessibilityQuery("CALIBRATORACCESSIBILITY", "CALIBRATORCODE", calCode, User)
                el = New OleDb.OleDbCommand(sSql, DataConnection.DbConnection, DataConnection.DbTransaction)
                dbReader = el.ExecuteReader(CommandBehavior.SingleResult)
            Else
                cmdGetCalibratorAccessibility.Connection = DataConnection.DbConnection
                cmdGetCalibratorAccessibility.Transaction = DataConnection.DbTransaction
                cmdGetCalibratorAccessibility.Parameters.Item("CALIBRATORCODE").Value = calCode
                ' Both branches leave an open reader that must supply a NAME column.
                dbReader = cmdGetCalibratorAccessibility.ExecuteReader(CommandBehavior.SingleResult)
            End If
            While dbReader.Read()
                ' For example, NAME values A, B and C give "A, B, C". The separator is empty only
                ' before the first name.
                sReturn &= sSeparator & dbReader("NAME").ToString()
                sSeparator = ", "
            End While
        Catch exc As OleDb.OleDbException
            Console.WriteLine(exc)
            ' Returning from the Catch still runs Finally, so the reader and the command are
            ' released.
            Return ""
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
            If Not el Is Nothing Then el.Dispose()
        End Try
        Return sReturn
    End Function

    ''' <summary>
    ''' The hidden groups are read before the clear, because the clear deletes the very rows they
    ''' come from. Afterwards the groups in al are inserted, then every hidden group not already in
    ''' al. For example, al {3, 5} and hidden groups {5, 9} leave rows for 3, 5 and 9. al must hold
    ''' Integers, or the For Each cast throws. An OleDbException is only written to the console, so
    ''' the clear may already have run when a later insert fails.
    ''' </summary>
    Public Sub SaveCalibratorAccessibility(ByVal al As ArrayList, ByVal bSiteGroupEnabled As Boolean, ByVal calCode As Integer, ByVal user As ValleRo.RenleRo.User)
        Try

            Dim accessibleGroups As ValleRo.RenleRo.UserGroup() = Nothing
            If bSiteGroupEnabled Then
                ' DbhUser reads the hidden groups through this instance's DataConnection, the same
                ' connection the clear below uses.
                accessibleGroups = DbhUser.GetHiddenUsersGroupsInUse("CALIBRATORACCESSIBILITY", "CALIBRATORCODE", calCode, user, DataConnection)
            End If

            cmdClearCalibratorAccessibility.Connection = DataConnection.DbConnection
            cmdClearCalibratorAccessibility.Transaction = DataConnection.DbTransaction
            cmdClearCalibratorAccessibility.Parameters.Item("CALIBRATORCODE").Value = calCode
            ' Every accessibility row of the calibrator is removed before any insert.
            cmdClearCalibratorAccessibility.ExecuteNonQuery()

            ' With site groups off, an empty al leaves the calibrator with no accessibility rows.
            ' The list queries then show it to every user, because they accept rows where
            ' CALIBRATORACCESSIBILITY.CALIBRATORCODE IS NULL.
            If al.Count > 0 Then
                ' The insert command is rebound on each pass. Every row gets the same
                ' CALIBRATORCODE and a different PGRPCODE.
                For Each ui As Integer In al
                    cmdInsertCalibratorAccessibility.Connection = DataConnection.DbConnection
                    cmdInsertCalibratorAccessibility.Transaction = DataConnection.DbTransaction
                    cmdInsertCalibratorAccessibility.Parameters.Item("CALIBRATORCODE").Value = calCode
                    cmdInsertCalibratorAccessibility.Parameters.Item("PGRPCODE").Value = ui
                    cmdInsertCalibratorAccessibility.ExecuteNonQuery()
                Next
            End If

            ' A hidden group is kept only when site groups are enabled and the lookup returned an
            ' array.
            If bSiteGroupEnabled AndAlso Not accessibleGroups Is Nothing Then
                For Each group As ValleRo.RenleRo.UserGroup In accessibleGroups
                    Dim bInsertIsRequired As Boolean = True
                    If al.Count > 0 Then
                        For Each ui As Integer In al
                            ' A linear scan of al for each hidden group. A duplicate inside al
                            ' itself is still inserted once per occurrence by the loop above.
                            If ui = group.DbCode Then bInsertIsRequired = False
                        Next
                    End If

                    If bInsertIsRequired Then
                        cmdInsertCalibratorAccessibility.Connection = DataConnection.DbConnection
                        cmdInsertCalibratorAccessibility.Transaction = DataConnection.DbTransaction
                        cmdInsertCalibratorAccessibility.Parameters.Item("CALIBRATORCODE").Value = calCode
                        cmdInsertCalibratorAccessibility.Parameters.Item("PGRPCODE").Value = group.DbCode
                        ' Only hidden groups that al lacked are inserted here, so no group is
                        ' written twice by this step.
                        cmdInsertCalibratorAccessibility.ExecuteNonQuery()
                    End If
                Next
            End If

        Catch exc As OleDb.OleDbException
            ' Only OleDbException is caught. An error from converting an al element is a different
            ' type and escapes to the caller.
            Console.WriteLine(exc)
        End Try
    End Sub

    ''' <summary>
    ''' The same as GetCalibratorAccessibility, but against CALMODULEACCESSIBILITY with the module
    ''' code.
    ''' </summary>
    Public Function GetModuleAccessibility(ByVal modCode As Integer, ByVal User As ValleRo.RenleRo.User, ByVal bOnlySiteGroups As Boolean) As String
        Dim dbReader As IDataReader = Nothing
        Dim el As IDbCommand = Nothing
        Dim sReturn As String = ""
        Dim sSeparator As String = ""
        Try
            ' Supervisors skip the site query and always get every group of the module.
            If bOnlySiteGroups AndAlso Not User.Supervisor Then
                Dim sSql As String = DbhUser.BuildSiteAccessibilityQuery("CALMODULEACCESSIBILITY", "CALMODULECODE", modCode, User)
                el = New OleDb.OleDbCommand(sSql, DataConnection.DbConnection, DataConnection.DbTransaction)
                dbReader = el.ExecuteReader(CommandBehavior.SingleResult)
            Else
                cmdGetModuleAccessibility.Connection = DataConnection.DbConnection
                cmdGetModuleAccessibility.Transaction = DataConnection.DbTransaction
                cmdGetModuleAccessibility.Parameters.Item("CALMODULECODE").Value = modCode
                dbReader = cmdGetModuleAccessibility.ExecuteReader(CommandBehavior.SingleResult)
            End If
            While dbReader.Read()
                ' Names are joined with ", ", and an empty result gives "".
                sReturn &= sSeparator & dbReader("NAME").ToString()
                sSeparator = ", "
            End While
        Catch exc As OleDb.OleDbException
            Console.WriteLine(exc)
            Return ""
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
            If Not el Is Nothing Then el.Dispose()
        End Try
        Return sReturn
    End Function

    ''' <summary>
    ''' This works the same way as SaveCalibratorAccessibility, but on CALMODULEACCESSIBILITY.
    ''' calCode here is the module code. Hidden groups are read before the clear for the same
    ''' reason, and an empty al with site groups off makes the module visible to all users.
    ''' </summary>
    Public Sub SaveModuleAccessibility(ByVal al As ArrayList, ByVal bSiteGroupEnabled As Boolean, ByVal calCode As Integer, ByVal user As ValleRo.RenleRo.User)
        Try
            Dim accessibleGroups As ValleRo.RenleRo.UserGroup() = Nothing
            If bSiteGroupEnabled Then
                ' The hidden groups are read before the clear below, since that clear removes the
                ' rows they come from.
                accessibleGroups = DbhUser.GetHiddenUsersGroupsInUse("CALMODULEACCESSIBILITY", "CALMODULECODE", calCode, user, DataConnection)
            End If
            cmdClearModuleAccessibility.Connection = DataConnection.DbConnection
            cmdClearModuleAccessibility.Transaction = DataConnection.DbTransaction
            cmdClearModuleAccessibility.Parameters.Item("CALMODULECODE").Value = calCode
            ' Every accessibility row of the module is removed before the new ones are inserted.
            cmdClearModuleAccessibility.ExecuteNonQuery()
            If al.Count > 0 Then
                For Each ui As Integer In al
                    cmdInsertModuleAccessibility.Connection = DataConnection.DbConnection
                    cmdInsertModuleAccessibility.Transaction = DataConnection.DbTransaction
                    cmdInsertModuleAccessibility.Parameters.Item("CALMODULECODE").Value = calCode
                    cmdInsertModuleAccessibility.Parameters.Item("PGRPCODE").Value = ui
                    ' Each element of al becomes one row for this module code.
                    cmdInsertModuleAccessibility.ExecuteNonQuery()
                Next
            End If

            If bSiteGroupEnabled AndAlso Not accessibleGroups Is Nothing Then
                For Each group As ValleRo.RenleRo.UserGroup In accessibleGroups
                    Dim bInsertIsRequired As Boolean = True
                    If al.Count > 0 Then
                        For Each ui As Integer In al
                            ' A hidden group already present in al is skipped, which avoids a
                            ' second row for that group.
                            If ui = group.DbCode Then bInsertIsRequired = False
                        Next
                    End If

                    If bInsertIsRequired Then
                        cmdInsertModuleAccessibility.Connection = DataConnection.DbConnection
                        cmdInsertModuleAccessibility.Transaction = DataConnection.DbTransaction
                        cmdInsertModuleAccessibility.Parameters.Item("CALMODULECODE").Value = calCode
                        cmdInsertModuleAccessibility.Parameters.Item("PGRPCODE").Value = group.DbCode
                        cmdInsertModuleAccessibility.ExecuteNonQuery()
                    End If
                Next
            End If

        Catch exc As OleDb.OleDbException
            ' The exception is only written to the console. The clear and any earlier inserts stay
            ' in effect within the caller's transaction.
            Console.WriteLine(exc)
        End Try
    End Sub

    Public Shared Sub UpdateCalibratorAccessibility(ByVal calObj As ValleRo.RenleRo.Calibrator, ByVal nNewCode As Integer, ByVal dataConnection As IDataConnection)
        Dim sSQL As New StringBuilder
        Dim el As IDbCommand = Nothing
        ' For example, old code 7 and nNewCode 30 move every accessibility row of calibrator 7 to
        ' 30.
        sSQL.Append(" UPDATE CALIBRATORACCESSIBILITY SET CALIBRATORCODE = " & nNewCode)
        sSQL.Append(" WHERE CALIBRATORCODE = " & CType(calObj, ValleRo.RenleRo.ListObj).DbCode & "")
        Try
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            el.Dispose()
        End Try
    End Sub

    Public Shared Sub UpdateCalmoduleAccessibility(ByVal modObj As ValleRo.RenleRo.CalModule, ByVal nNewCode As Integer, ByVal dataConnection As IDataConnection)
        Dim sSQL As New StringBuilder
        Dim el As IDbCommand = Nothing
        ' For example, old module 15 and nNewCode 40 move every accessibility row of module 15 to
        ' 40.
        sSQL.Append(" UPDATE CALMODULEACCESSIBILITY SET CALMODULECODE = " & nNewCode)
        sSQL.Append(" WHERE CALMODULECODE = " & CType(modObj, ValleRo.RenleRo.ListObj).DbCode & "")
        Try
            el = New OleDb.OleDbCommand(sSQL.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            el.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            el.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Every module row of this model, of any version, is detached from its calibrator. An
    ''' OleDbException is only written to the console.
    ''' </summary>
    Public Sub UpdateCalModuleModelChange(ByVal modModelCode As Integer)
        Try
            cmdUpdateIntToExtCalMod.Connection = DataConnection.DbConnection
            cmdUpdateIntToExtCalMod.Transaction = DataConnection.DbTransaction
            cmdUpdateIntToExtCalMod.Parameters.Item("MODMODELCODE").Value = modModelCode
            ' Every module of the model loses its calibrator. An internal model's modules then
            ' show up as free in GetFreeModulesByCalibrator.
            cmdUpdateIntToExtCalMod.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            Console.WriteLine(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Writes 0 into AUTOMATICSPECS for one CALMODULE row. The parameters are set by name but bound
    ''' in their added order, AUTOMATICSPECS then CODE.
    ''' </summary>
    Public Sub ResetAutomaticSpecUpdating(ByVal modCode As Integer)
        Try
            cmdUpdateAutomaticSpecs.Connection = DataConnection.DbConnection
            cmdUpdateAutomaticSpecs.Transaction = DataConnection.DbTransaction
            cmdUpdateAutomaticSpecs.Parameters.Item("CODE").Value = modCode
            cmdUpdateAutomaticSpecs.Parameters.Item("AUTOMATICSPECS").Value = 0
            cmdUpdateAutomaticSpecs.ExecuteNonQuery()
        Catch exc As OleDb.OleDbException
            ' A database error is only written to the console, and the flag stays as it was.
            Console.WriteLine(exc)
        End Try
    End Sub

    ''' <summary>
    ''' The result is True only when the stored value converts to 1. No row gives CInt(Nothing) = 0.
    ''' NULL or any other conversion failure lands in the bare Catch and gives False.
    ''' </summary>
    Public Function IsAutomaticSpec(ByVal modCode As Integer) As Boolean
        IsAutomaticSpec = False
        Try
            cmdGetAutomaticSpecField.Connection = DataConnection.DbConnection
            cmdGetAutomaticSpecField.Transaction = DataConnection.DbTransaction
            cmdGetAutomaticSpecField.Parameters.Item("CODE").Value = modCode
            Dim iret As Object = cmdGetAutomaticSpecField.ExecuteScalar()
            If iret Is Nothing AndAlso iret IsNot DBNull.Value AndAlso IsNumeric(iret) Then Return False
            ' For example, a stored 1 gives True and a stored 0 gives False.
            IsAutomaticSpec = CInt(iret) = 1
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The return is Nothing when the range has no owner row. SERNO and EXTERNALMODULE must not be
    ''' NULL, or the conversions throw.
    ''' </summary>
    Public Function GetModuleRangeOwner(ByVal RangeCode As Integer) As ValleRo.RenleRo.CalModule
        Dim item As ValleRo.RenleRo.CalModule = Nothing
        cmdGetModRangeOwner.Connection = DataConnection.DbConnection
        cmdGetModRangeOwner.Transaction = DataConnection.DbTransaction
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Try
            cmdGetModRangeOwner.Parameters.Item("CODE").Value = RangeCode
            dbReader = cmdGetModRangeOwner.ExecuteReader(CommandBehavior.SingleResult)
            If dbReader.Read() Then
                ' The owner's text is its bare SERNO, not the "MODEL - SERNO" text the list
                ' methods build.
                item = New ValleRo.RenleRo.CalModule(CStr(dbReader("SERNO")), CInt(dbReader("CODE")), CBool(dbReader("EXTERNALMODULE")))
            End If
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return item
    End Function


    ''' <summary>
    ''' No row returns False. DBNull makes CBool throw, which the bare Catch also turns into False.
    ''' </summary>
    Public Function IsExternal(ByVal ModModelCode As Integer) As Boolean
        Dim nResult As Object
        Try
            AldeNex.Helpers.ClearParameters(cmdGetExternal.Parameters)
            cmdGetExternal.Connection = DataConnection.DbConnection
            cmdGetExternal.Transaction = DataConnection.DbTransaction
            cmdGetExternal.Parameters.Item("CODE").Value = ModModelCode
            nResult = cmdGetExternal.ExecuteScalar()

            ' ExecuteScalar gives Nothing when the model code matches no row.
            If nResult Is Nothing Then
                Return False
            End If
            ' A bit value of 1 gives True. A DBNull makes CBool throw, which the Catch turns into
            ' False.
            Return CBool(nResult)
        Catch
            Return False
        End Try
    End Function


    ''' <summary>
    ''' A weight module is recognised by the TYPECODE EXTMODULE, the same test that picks the weight
    ''' module images.
    ''' </summary>
    Public Function IsWeightModule(ByVal ModuleCode As Integer) As Boolean
        Dim nResult As Object
        Try
            AldeNex.Helpers.ClearParameters(cmdGetModuleType.Parameters)
            cmdGetModuleType.Connection = DataConnection.DbConnection
            cmdGetModuleType.Transaction = DataConnection.DbTransaction
            cmdGetModuleType.Parameters.Item("CODE").Value = ModuleCode
            ' ModuleCode is a CALMODULE code. The query joins to that module's model to read
            ' TYPECODE.
            nResult = cmdGetModuleType.ExecuteScalar()

            If nResult Is Nothing Then
                Return False
            End If
            ' Compares with ModuleTypes.WEIGHT, the constant the image rules above test. A DBNull
            ' makes CInt throw, which the bare Catch turns into False.
            Return CInt(nResult) = ValtaRa.Constants.ModuleTypes.WEIGHT
        Catch
            Return False
        End Try
    End Function

End Class
