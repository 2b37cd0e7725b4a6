''' <summary>
''' The remoting service object for calibrator reads and writes. Every call runs against its own
''' OLE DB connection rather than the session's, and that connection is closed again before the
''' call returns.
''' </summary>
Public Class CalibratorServices
    Inherits MarshalByRefObject    'must be for remoting in local mode
    Implements ValleRo.ICalibratorServices       'must be at local mode
    Implements IDisposable

    ''' <summary>
    ''' Opened and closed inside each method and disposed in Dispose.
    ''' </summary>
    Private separateDbConnection As System.Data.OleDb.OleDbConnection         'must be at local mode
    Private dataConnection As ValleRo.IDataConnection
    Private dbIOCalibrator As WelmeRex.DbIOCalibrator
    Private dbioQuantity As WelmeRex.DbIOQuantity

    Public Sub New(ByVal dataConnection As ValleRo.IDataConnection)
        Me.dataConnection = dataConnection
        ' dataConnection must be a Session for this cast, and the methods below also cast it
        ' to DataAware.DataAwareSession. Any other implementation throws InvalidCastException
        ' here or on the first such call.
        Dim connectionString As String = CType(dataConnection, Session).GetConnectionString
        ' A single connection is opened and closed around each call. Overlapping calls on one
        ' instance fail, because opening an OleDbConnection that is already open throws
        ' InvalidOperationException.
        separateDbConnection = New System.Data.OleDb.OleDbConnection(connectionString)
        dbioQuantity = New WelmeRex.DbIOQuantity(connectionString)
        dbIOCalibrator = New WelmeRex.DbIOCalibrator(dbioQuantity)
    End Sub

#Region "ValleRo.ICalibratorServices methods implementations "  'must be at local mode
    '====================================================================================
    '
    '      Methods implementations
    '
    '====================================================================================

    ''' <summary>
    ''' Check if calibrator was calibrated less than maximum recalibration interval 
    ''' </summary>
    ''' <param name="calib">Calibrator to be checked</param>
    ''' <returns>Is Calibrator active or not</returns>
    Public Function IsCalibratorActive(ByVal calib As ValtaRa.Calibrator) As Boolean Implements ValleRo.ICalibratorServices.IsCalibratorActive
        ' Open sits outside the Try, so Close runs only after a successful Open. The Finally
        ' still returns the connection to the pool when the query throws. Every method below
        ' follows this pattern.
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.IsCalibratorActive(calib, separateDbConnection, Nothing)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Compares the due date of calibrator with the specified comparison date
    ''' </summary>
    ''' <param name="comparisionDate">Comparision date</param>
    ''' <returns>True if the calibrator due date is less than comparision date, false otherwise.</returns>
    Public Function IsCalibratorOverdue(ByVal comparisionDate As Date, ByVal manufacturer As String, ByVal modelID As String, ByVal serialNumber As String) As Boolean Implements ValleRo.ICalibratorServices.IsCalibratorOverdue
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.IsCalibratorOverdue(comparisionDate, manufacturer, modelID, serialNumber, _
                Me.separateDbConnection, Nothing)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    Public Function GetCalibratorsList(ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetCalibratorsList
        separateDbConnection.Open()
        Try
            ' All GetCalibratorsList overloads call the same data method and differ only in
            ' which flags they pass through. Flags an overload does not take are always passed
            ' as False.
            Return dbIOCalibrator.GetCalibratorsList(True, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection, False, False, False, False, Nothing, calibratorSortOrder)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    Public Function GetCalibratorsList(ByVal getOnlyCalibrators As Boolean, ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetCalibratorsList
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetCalibratorsList(True, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection, getOnlyCalibrators, False, False, False, Nothing, calibratorSortOrder)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    Public Function GetCalibratorsList(ByVal getOnlyCalibrators As Boolean, ByVal getWeightSets As Boolean, ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetCalibratorsList
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetCalibratorsList(True, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection, getOnlyCalibrators, getWeightSets, False, False, Nothing, calibratorSortOrder)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' When no sort order is given, it defaults to eCalibratorModel.
    ''' </summary>
    Public Function GetCalibratorsList(ByVal getOnlyCalibrators As Boolean, ByVal getWeightSets As Boolean, ByVal getSpecs As Boolean, Optional ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder = ValtaRa.Constants.CalibratorSortOrder.MODEL) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetCalibratorsList
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetCalibratorsList(True, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection, getOnlyCalibrators, getWeightSets, getSpecs, False, Nothing, calibratorSortOrder)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Gets the calibrator list from the database
    ''' </summary>
    ''' <param name="getOnlyCalibrators">True or false, calibrators or only calibration tools. 
    ''' True if calibrators, otherwise false</param>
    ''' <param name="getWeightSets">True or false, get weight sets information from database.   </param>
    ''' <param name="getSpecs">True or false, get calibrator specifications information from database.   </param>
    ''' <param name="bDBConversion">True, change default DBServer date time English_US, and used by DB Conversion tool to retrieve Calibrators</param>
    ''' <param name="calibratorSortOrder">CalibratorSortOrder Enum that specifies the sorting order of the calibrator item.</param>
    Public Function GetCalibratorsList(ByVal getOnlyCalibrators As Boolean, ByVal getWeightSets As Boolean, ByVal getSpecs As Boolean, ByVal bDBConversion As Boolean, Optional ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder = ValtaRa.Constants.CalibratorSortOrder.MODEL) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetCalibratorsList
        separateDbConnection.Open()
        Try
            ' This is the only overload that passes bDBConversion through; all others pass
            ' False.
            Return dbIOCalibrator.GetCalibratorsList(True, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection, getOnlyCalibrators, getWeightSets, getSpecs, bDBConversion, Nothing, calibratorSortOrder)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Gets the recommended calibrator code list from the database
    ''' </summary>
    Public Function GetRecommendedCalibratorCodeList(ByVal procCode As Integer) As System.Collections.ArrayList Implements ValleRo.ICalibratorServices.GetRecommendedCalibratorCodeList
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetRecommendedCalibratorCodeList(procCode, Me.separateDbConnection)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Gets the recommended calibrator list from the database
    ''' </summary>
    Public Function GetRecommendedCalibratorsList(ByVal procCode As Integer, ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetRecommendedCalibratorsList
        separateDbConnection.Open()
        Try
            ' The recommended-list overloads follow the same scheme: flags not taken as
            ' parameters are passed as False.
            Return dbIOCalibrator.GetRecommendedCalibratorsList(True, procCode, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection, False, False, False, calibratorSortOrder)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Gets the recommended calibrator list for a specific stimulus calibration procedure from the database
    ''' </summary>
    ''' <param name="getOnlyCalibrators">True or false, calibrators or only calibration tools. 
    ''' True if calibrators, otherwise false</param>
    Public Function GetRecommendedCalibratorsList(ByVal getOnlyCalibrators As Boolean, _
        ByVal procCode As Integer, ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetRecommendedCalibratorsList
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetRecommendedCalibratorsList(True, procCode, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection, getOnlyCalibrators, False, False, calibratorSortOrder)
        Finally
            separateDbConnection.Close()
        End Try
    End Function


    ''' <summary>
    ''' Gets the recommended calibrator list for a specific stimulus calibration procedure from the database
    ''' </summary>
    ''' <param name="getOnlyCalibrators">True or false, calibrators or only calibration tools. 
    ''' True if calibrators, otherwise false</param>
    Public Function GetRecommendedCalibratorsList(ByVal getOnlyCalibrators As Boolean, ByVal getWeightSets As Boolean, _
        ByVal procCode As Integer, Optional ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder = ValtaRa.Constants.CalibratorSortOrder.MODEL) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetRecommendedCalibratorsList
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetRecommendedCalibratorsList(True, procCode, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection, getOnlyCalibrators, getWeightSets, False, calibratorSortOrder)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Gets the recommended calibrator list for a specific stimulus calibration procedure from the database
    ''' </summary>
    ''' <param name="getOnlyCalibrators">True or false, calibrators or only calibration tools. 
    ''' True if calibrators, otherwise false</param>
    Public Function GetRecommendedCalibratorsList(ByVal getOnlyCalibrators As Boolean, ByVal getWeightSets As Boolean, _
        ByVal getSpecs As Boolean, ByVal procCode As Integer, Optional ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder = ValtaRa.Constants.CalibratorSortOrder.MODEL) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetRecommendedCalibratorsList
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetRecommendedCalibratorsList(True, procCode, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection, getOnlyCalibrators, getWeightSets, getSpecs, calibratorSortOrder)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Determines if a specific calibrator is recommended for a specific stimulus calibration procedure
    ''' </summary>
    ''' <param name="calib">Specific calibrator for which to check this</param>
    ''' <param name="procCode">Code of the specific stimulus calibration procedure for which to check this</param>
    ''' <returns>True if the specified calibrator is recommended for 
    ''' the given stimulus calibration procedure, False otherwise.
    ''' </returns>
    Public Function IsCalibratorRecommended(ByVal calib As ValtaRa.Calibrator, ByVal procCode As Integer) As Boolean Implements ValleRo.ICalibratorServices.IsCalibratorRecommended
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.IsCalibratorRecommended(calib, procCode, Me.separateDbConnection)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' this method is used to get the specs of a calibrator.
    ''' </summary>
    ''' <param name="calId">The calibrator ID</param>
    ''' <param name="bBxCalibrator">True if the device being read is a BxCalibrator, False otherwise</param>
    ''' <param name="bGetAlsoInactive">True if inactive calibrators should also be read, False otherwise</param>
    ''' <returns>The calibrator with its specifications filled in.
    ''' </returns>
    Public Function GetCalibratorsSpecs(ByVal calID As ValtaRa.CalibratorID, _
        Optional ByVal bBxCalibrator As Boolean = False, Optional ByVal bGetAlsoInactive As Boolean = False) _
        As ValtaRa.Calibrator Implements ValleRo.ICalibratorServices.GetCalibratorsSpecs
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetCalibratorsSpecs(calID, Me.separateDbConnection, bBxCalibrator, bGetAlsoInactive)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' this method is used to get the Code from the CalMod for the calibrator.
    ''' </summary>
    ''' <param name="calId">The calibrator ID</param>
    ''' <returns>Calmod Code</returns>
    Public Function GetCalibratorCode(ByVal calID As ValtaRa.CalibratorID) As Object Implements ValleRo.ICalibratorServices.GetCalibratorCode
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetCalibratorCode(calID, Me.separateDbConnection, Nothing)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Without an access modifier, this member is Public.
    ''' </summary>
    Function GetCalModuleCodeFromCalID(ByVal calModuleID As ValtaRa.ModuleID) As Object Implements ValleRo.ICalibratorServices.GetCalModuleCodeFromCalID
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetCalModuleCodeFromCalID(calModuleID, Me.separateDbConnection, Nothing, Nothing)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' this method fills the module list for a calibrator
    ''' </summary>
    ''' <param name="calib">Specify the calibrator</param>
    ''' <param name="calibratorList">IO modules are added in this master list</param>
    Public Function GetModuleList(ByVal calib As ValtaRa.Calibrator, ByVal calibratorList As ValtaRa.CalibratorList) As ValtaRa.CalibratorList Implements ValleRo.ICalibratorServices.GetModuleList
        ' Returns the list produced by GetModulesList for this calibrator and the given master
        ' list.
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetModulesList(calib, calibratorList, CType(Me.dataConnection, DataAware.DataAwareSession).User, Me.separateDbConnection)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Get Calibrator code From CalID
    ''' </summary>
    ''' <param name="calibID">the given calibrator ID</param>
    ''' <returns>the code of Calibrator in CALR</returns>
    Public Function GetCalCodeFromCalID(ByVal calibID As ValtaRa.CalibratorID) As Object Implements ValleRo.ICalibratorServices.GetCalCodeFromCalID
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetCalCodeFromCalID(calibID, Me.separateDbConnection, Nothing, Nothing)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Get Calibrator ID via Calibrator code from database
    ''' </summary>
    ''' <param name="calCode">the code of calibrator in CALR</param>
    ''' <returns>the Calibrator ID of the specified calibrator code</returns>
    Public Function GetCalibratorIDByCalCode(ByVal calCode As Integer) As ValtaRa.CalibratorID Implements ValleRo.ICalibratorServices.GetCalibratorIDByCalCode
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetCalibratorIDByCalCode(calCode, Me.separateDbConnection, Nothing)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Get Calibrator CalMod code from database
    ''' </summary>
    ''' <param name="calibId">The calibrator</param>
    ''' <returns> CalMod code</returns>
    Public Function GetCalModelCode(ByVal calibId As ValtaRa.Calibrator) As Integer Implements ValleRo.ICalibratorServices.GetCalModelCode
        separateDbConnection.Open()
        Try
            Return dbIOCalibrator.GetCalModelCode(calibId, Me.separateDbConnection, Nothing)
        Finally
            separateDbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' This method is used to create a new calibrator.
    ''' </summary>
    ''' <param name="calib">This parameter represents the calibrator object that will be created in the database</param>
    ''' <param name="dicModules">Dictionary of calibrator modules k=serialNumber v=calModuleCode</param>
    Public Sub AddCalibratorToDatabase(ByVal calib As ValtaRa.Calibrator, Optional ByVal dicModules As Dictionary(Of String, Integer) = Nothing) Implements ValleRo.ICalibratorServices.AddCalibratorToDatabase

        ' Runs before the null and privilege checks, so the reset happens even when nothing is
        ' added.
        dbIOCalibrator.ResetManufacturerAdaptation()

        ' A missing calibrator, the "bmobile" model, or a user without the privilege all
        ' return without error. The caller cannot tell these apart from a successful add.
        If calib Is Nothing Then Exit Sub
        If calib.Model <> Nothing AndAlso calib.Model = "bmobile" Then
            'added to check for Bmobile calibrators being submitted anonymously when
            'ACB feature is disabled.  In Business logic in ACB environment they are
            'not submitted the classic way as additional calibrators
            Exit Sub
        End If

        'Check user privilege to set the calibrator place
        If Not CType(dataConnection, Session).ActionAllowed(ActionCodes.CALIBRATORS_MODULES_ADD) Then Exit Sub

        separateDbConnection.Open()
        ' Declared outside the Try so that the outer Catch can reach it. It stays Nothing if
        ' the exception came before BeginTransaction.
        Dim trans As System.Data.IDbTransaction = Nothing      'needed variable 

        Try
            Dim bRetVal As Boolean
            Dim alIOModulesFields As New ArrayList()
            Dim ex As Exception
            alIOModulesFields.Clear()
            ' The calibrator insert runs in its own transaction on the separate connection and
            ' is committed before any audit entry is written. The audit log uses the session's
            ' own transaction instead, so the two succeed or fail independently.
            trans = separateDbConnection.BeginTransaction
            Try
                bRetVal = dbIOCalibrator.AddCalibratorToDatabase(calib, separateDbConnection, trans, alIOModulesFields, False, dicModules)
                trans.Commit()
            Catch ex
                bRetVal = False
                trans.Rollback()           'roll back the transaction
                Throw
            End Try

            'Audit the New Calibrator
            If CType(dataConnection, Session).AppSettings.AuditTrail.Enabled Then
                'Start Transaction
                CType(dataConnection, DataAware.DataAwareSession).BeginTransaction(Session.Islationlevel.ReadCommitted)

                'Audit the calibrator record creation
                If bRetVal Then
                    Dim sAuditObjectName As String = CType(dataConnection, DataAware.DataAwareSession).DbhAuditTrail.GetFriendlyObjectName("CALIBRATOR")
                    ' The audit reference is model and serial joined by " - ". For example,
                    ' model X and serial 123 give "X - 123". Modules below use the same form.
                    Dim sAuditObjectRef As String = calib.Model.ToString & " - " & calib.SerialNbr.ToString
                    CType(dataConnection, DataAware.DataAwareSession).DbhAuditTrail.ProcessAuditTrailLog(sAuditObjectName, sAuditObjectRef, _
                    CType(CType(dataConnection, DataAware.DataAwareSession).User, ValleRo.RenleRo.ListObj).DbCode, "", CType(dataConnection, DataAware.DataAwareSession).UIText.GetuniversalText("CREATED", "Created"), _
                    "", "", "", "", "", False, 0, False)
                End If

                'Added for keeping track of which instances of IO modules have been saved to the database
                If alIOModulesFields IsNot Nothing AndAlso alIOModulesFields.Count > 0 Then
                    'Audit the IO Module creation
                    Dim myModule As ValtaRa.Module
                    ' Walks the same module collection in the same order that produced
                    ' alIOModulesFields, so iIndex lines up with the flags.
                    Dim oModule As System.Collections.IEnumerator = calib.IOModules.GetEnumerator
                    Dim iIndex As Integer = 0
                    Try
                        While oModule.MoveNext()
                            myModule = DirectCast(oModule.Current, ValtaRa.Module)
                            ' alIOModulesFields must hold one Boolean per entry of
                            ' calib.IOModules, in the same order as the enumerator returns
                            ' them. For example, modules A, B, C with flags {True, False,
                            ' True} audit only A and C. A list shorter than IOModules throws
                            ' here, and the outer Catch handles it.
                            If (CBool(alIOModulesFields(iIndex))) Then
                                Dim sAuditObjectNameModule As String = CType(dataConnection, DataAware.DataAwareSession).DbhAuditTrail.GetFriendlyObjectName("CALMODULE")
                                Dim sAuditObjectRefModule As String = myModule.Model.ToString & " - " & myModule.SerialNbr.ToString
                                CType(dataConnection, DataAware.DataAwareSession).DbhAuditTrail.ProcessAuditTrailLog(sAuditObjectNameModule, _
                                    sAuditObjectRefModule, CType(CType(dataConnection, DataAware.DataAwareSession).User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                    CType(dataConnection, DataAware.DataAwareSession).UIText.GetuniversalText("CREATED", "Created"), "", "", "", _
                                    "", "", False, 0, False)
                            End If
                            ' Advances for every module, logged or not, to stay aligned with
                            ' the flag list.
                            iIndex += 1
                        End While
                    Finally
                        ' Disposes the enumerator when its type supports it, as For Each would
                        ' do.
                        If TypeOf oModule Is IDisposable Then CType(oModule, IDisposable).Dispose()
                    End Try
                End If


                Dim alAuditComp As New ArrayList
                ' Holds the rows for existing records that AddCalibratorToDatabase changed
                ' while adding the new calibrator. These are logged as "Modified" rather than
                ' "Created".
                alAuditComp = dbIOCalibrator.GetUpdatedCalibratorData()

                'Audit the non-new calibrator information updated during AddCalibratorToDatabase()
                If alAuditComp.Count > 0 Then
                    Dim auditlogrow As ValleRo.AuditTrail.AuditLogRow
                    For Each auditlogrow In alAuditComp
                        CType(dataConnection, DataAware.DataAwareSession).DbhAuditTrail.ProcessAuditTrailLog(auditlogrow.ObjectName, auditlogrow.ObjectRef, _
                        CType(CType(dataConnection, DataAware.DataAwareSession).User, ValleRo.RenleRo.ListObj).DbCode, "", _
                        CType(dataConnection, DataAware.DataAwareSession).UIText.GetuniversalText("MODIFIED", "Modified"), auditlogrow.Table, auditlogrow.Field, _
                        getFriendFieldText(auditlogrow.Table, auditlogrow.Field), auditlogrow.ValueBefore, auditlogrow.ValueAfter.ToString(), False, 0, False)
                    Next
                End If
                ' All audit entries for this add (the calibrator, its new modules and the
                ' changed fields) are committed together. An exception before this point rolls
                ' all of them back in the outer Catch.
                CType(dataConnection, DataAware.DataAwareSession).CommitTransaction()
            End If
        Catch ex As Exception
            ' Guarded because the exception may come before BeginTransaction ran or when the
            ' audit trail is disabled. In those cases no session transaction is pending to
            ' roll back.
            If CType(dataConnection, DataAware.DataAwareSession).IsTransactionPending() Then
                CType(dataConnection, DataAware.DataAwareSession).RollbackTransaction()       'roll back the AuditTrail transaction
            End If
            If Not trans Is Nothing Then
                ' Once a committed or rolled-back transaction is finished, its Connection is
                ' Nothing. This check stops Rollback from running on the calibrator
                ' transaction, which was already committed before the audit step. An audit
                ' failure therefore never undoes the saved calibrator.
                If Not trans.Connection Is Nothing Then
                    trans.Rollback()           'roll back the transaction
                End If
            End If
            Throw
        Finally
            separateDbConnection.Close()
        End Try


    End Sub

    'Retrieve fields that are not saved in an audit Trail
    ''' <summary>
    ''' Function to Convert field Name to Friendly Text
    ''' </summary>
    ''' <param name="sTable">Table Name</param>
    ''' <param name="sField">Field Names in specified table</param>
    ''' <returns>Friendly Text for the Fields</returns>
    ''' <remarks>Function to Convert field Name to Friendly Text</remarks>
    Private Function getFriendFieldText(ByVal sTable As String, ByVal sField As String) As String

        ' Only the listed field and table pairs get a UI label. Any other pair returns the
        ' field name unchanged; for example, "QUANTITYCODE" on a table other than MODRANGE
        ' comes back as "QUANTITYCODE".
        Select Case sField

            ' For the date, interval and trace fields, every table other than CALIBRATOR takes
            ' the module form's label.
            Case "TRACEDOC"
                If sTable = "CALIBRATOR" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalibView", "lblTrace", "Traceability Document")
                Else
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleView", "lblTrace", "Traceability Document")
                End If

            Case "CALDATE"
                If sTable = "CALIBRATOR" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalibView", "lblCalibrated", "Calibrated")
                Else ' CalModule
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleView", "lblCalibrated", "Calibrated")
                End If

            Case "DUEDATE"
                If sTable = "CALIBRATOR" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalibView", "lblDueDate", "Due Date")
                Else ' CalModule
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleView", "lblDueDate", "Due Date")
                End If

            Case "INTERVAL"
                If sTable = "CALIBRATOR" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalibView", "lblCalPeriod", "Calibration Interval")
                Else ' CalModule
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleView", "lblCalPeriod", "Calibration Interval")
                End If



            Case "QUANTITYCODE"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleRangeView", "lblQuantity", "Quantity")
                End If

            Case "PTYPECODE"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleRangeView", "lblPressureType", "Pressure Type")
                End If

            Case "DIOMCODE"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleRangeView", "lblMethod", "Method")
                End If

            Case "RANGE0"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleRangeView", "lblLoLimit", "Low Limit")
                End If

            ' The resolution and unit fields have no form label, so they use universal text
            ' with an English fallback.
            Case "RANGE0RESOLUTION"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetuniversalText("Range0_Resolution", "Low Limit Resolution")
                End If

            Case "RANGE100"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleRangeView", "lblHighLimit", "High Limit")
                End If

            Case "RANGE100RESOLUTION"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetuniversalText("Range100_Resolution", "High Limit Resolution")
                End If

            Case "RANGEUNITCODE"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetuniversalText("Range_Unit", "Range Unit")
                End If

            Case "BASEERROR"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleRangeView", "lblConstErr", "Constant Error")
                End If

            Case "BASEERRORRESOLUTION"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetuniversalText("Constant_Error_Resolution", "Constant Error Resolution")
                End If

            Case "RELATIVEERROR"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleRangeView", "lblRelErr", "Rel. Error (% of RDG)")
                End If

            Case "RELATIVEERRORRESOLUTION"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetuniversalText("Relative_Error_Resolution", "Relative Error Resolution")
                End If

            Case "SUPERPOSMETHODCODE"
                If sTable = "MODRANGE" Then
                    sField = CType(dataConnection, DataAware.DataAwareSession).UIText.GetExistingFormText("CalModuleRangeView", "lblErrCalcMethod", "Error Calc. Method")
                End If

        End Select

        Return sField

    End Function

#End Region

#Region " IDisposable implementation "
    '========================================================
    '
    ' Implementation of IDisposable 
    '
    '========================================================
    Private disposed As Boolean = False
    Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' No finalizer has to run once the connection has been released here.
        System.GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Repeated Dispose calls do nothing after the first.
        If Not Me.disposed Then
            If disposing Then
                ' The connection is closed before it is disposed. This branch only runs when
                ' called from Dispose().
                If Me.separateDbConnection.State = ConnectionState.Open Then
                    Me.separateDbConnection.Close()
                End If
                Me.separateDbConnection.Dispose()
            End If
        End If
        ' Set on both paths, so a later call with disposing True no longer releases the
        ' connection.
        Me.disposed = True
    End Sub
#End Region

#Region " ILease implementation "
    '========================================================
    '
    ' Implementation of ILease 
    '
    '========================================================
    Public Overrides Function InitializeLifetimeService() As Object
        Dim lease As System.Runtime.Remoting.Lifetime.ILease = _
                CType(MyBase.InitializeLifetimeService, System.Runtime.Remoting.Lifetime.ILease)
        ' Lease times can only be set while the lease is in its Initial state; setting them
        ' later throws.
        If lease.CurrentState = System.Runtime.Remoting.Lifetime.LeaseState.Initial Then
            ' With these values an idle instance lives 30 seconds. A call made when 4 seconds
            ' remain raises the lease to 10 seconds, while a call made when 20 remain leaves
            ' it at 20. Sponsors get 30 seconds to answer before the object is released.
            lease.InitialLeaseTime = System.TimeSpan.FromSeconds(30)
            lease.SponsorshipTimeout = System.TimeSpan.FromSeconds(30)
            lease.RenewOnCallTime = System.TimeSpan.FromSeconds(10)
        End If
        Return lease
    End Function
#End Region

End Class
