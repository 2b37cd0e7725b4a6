' Inserts a piece of equipment into the database within a connection and transaction that the
' caller supplies. One method turns a module into a calibrator row, and the other inserts a module
' row under a calibrator. Each method first looks up the existing code for the item and, when a
' row is found, passes the work to an update method instead of inserting. A missing model row is
' inserted on the spot and then looked up again to get its code, so that insert must come before
' the second lookup. After each main insert, the newest code is read back and written through a
' second update command, and for modules, access groups and measuring ranges are then added under
' that code. Bx types supply their own flags, dates and notes, while other types take them from
' their DueCaln data.
#Region " Imports "

Imports AldeNex.Helpers
Imports ValtaRa
Imports PrivoTia

#End Region

Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component

#Region " Constants "

#End Region

#Region " Variables "

#End Region

#Region " Properties "

#Region " DB Command Object Properties "

#End Region

#End Region

#Region " Methods "
#Region " IDbIO "
    ''' <summary>
    ''' This method will add a module to the database as a calibrator. 
    ''' </summary>
    ''' <param name="calmod">The module we want to add.</param>
    ''' <param name="connection">The OleDb connection we want to use.</param>
    ''' <param name="transaction">The OleDb transaction we use to make a coherent DB change.</param>
    ''' <returns>A Boolean signalling success.</returns>
    Function AddModuleAsCalibratorToDatabase(ByVal calmod As [Module], ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Boolean
        ' dbio is used only for the hierarchy lookup below. unsetDate is the default DateTime
        ' (0001-01-01), and together with 1900-01-01 it marks a date as not set.
        Dim dbio As New DbIOGeneral
        Dim unsetDate As New DateTime()
        Dim calrMod As New Calibrator

        ' Only the model, manufacturer, serial number, due-calibration data and certification are
        ' copied into the new Calibrator. calmod.Model must not be Nothing, or this line throws.
        calrMod.Model = calmod.Model.Model
        calrMod.Manufacturer = calmod.Model.Manufacturer
        calrMod.SerialNbr = calmod.SerialNbr
        calrMod.DueCaln = calmod.DueCaln
        calrMod.Certification = calmod.Certification

        ' The fourth argument is Nothing here, while AddModuleToDatabase passes its optional
        ' DataSet in the same position of the matching lookup.
        If GetCalCodeFromCalID(calrMod.GetCalibratorID, connection, transaction, Nothing) Is DBNull.Value Then
            'If the calibrator does not yet exist (so its code cannot be retrieved, insert it.)
            Dim calrModCode As Integer = GetCalModelCode(calrMod, connection, transaction)
            ' A model code of 0 means that no model row matched this manufacturer and model.
            If calrModCode = 0 Then
                'The model doesn't exist, make it
                Dim calModExt As New CalibratorModelExt
                calModExt.Manufacturer = calrMod.Manufacturer
                calModExt.Model = calrMod.Model
                ' IsWeightSet is True only when there is more than one IO module and the first is
                ' a Weight. For example, two modules with a Weight first give True, but a single
                ' Weight module gives False because Count > 1 fails.
                If calrMod.IOModules IsNot Nothing AndAlso calrMod.IOModules.Count > 1 AndAlso TypeOf calrMod.IOModules.Item(0) Is Weight Then
                    calModExt.IsWeightSet = True
                Else
                    calModExt.IsWeightSet = False
                End If
                ' The lookup is repeated after the insert to get the new model's code. If it still
                ' returns 0, the If below skips the insert and the function returns False.
                AddCalibratorModelToDatabase(calModExt, connection, transaction)
                calrModCode = GetCalModelCode(calrMod, connection, transaction)
            End If
            ' The Integer is tested as a Boolean, so any nonzero code allows the insert and only 0
            ' blocks it.
            If calrModCode Then
                'Insert the calibrator in the DB
                With cmdAddCalibrator
                    ' cmdAddCalibrator is a command object kept by the component and reused across
                    ' calls, so its connection and transaction are set again each time to keep the
                    ' insert inside the caller's transaction.
                    .Connection = connection
                    .Transaction = transaction

                    .Parameters.Item("CALMODELCODE").Value = calrModCode

                    ' An empty or missing serial number is stored as NULL rather than as an empty
                    ' string.
                    If calrMod.SerialNbr IsNot Nothing AndAlso calrMod.SerialNbr.Length > 0 Then
                        .Parameters.Item("SERNO").Value = calrMod.SerialNbr
                    Else
                        .Parameters.Item("SERNO").Value = DBNull.Value
                    End If

                    ' A blank value is detected after trimming: "  " is stored as NULL. A
                    ' non-blank value is stored exactly as given, without trimming.
                    If calrMod.Certification IsNot Nothing AndAlso calrMod.Certification.Trim.Length > 0 Then
                        .Parameters.Item("TRACEDOC").Value = calrMod.Certification
                    Else
                        .Parameters.Item("TRACEDOC").Value = DBNull.Value
                    End If

                    ' In this branch dates are passed as DateTime values. The other branch passes
                    ' them as short date strings in the current culture.
                    If TypeOf (calrMod) Is BxCalibrator Then
                        'B-xCal Extended version
                        'is active
                        If DirectCast(calrMod, BxCalibrator).IsActive Then
                            ' Boolean flags are stored as 1 or 0.
                            .Parameters.Item("ISACTIVE").Value = 1
                        Else
                            .Parameters.Item("ISACTIVE").Value = 0
                        End If

                        'cover factor
                        .Parameters.Item("COVERFACT").Value = DirectCast(calrMod, BxCalibrator).CoverFactor

                        'hierarchy code
                        .Parameters.Item("CALIBHIERCODE").Value = dbio.GetPickUpRelation(DirectCast(calrMod, BxCalibrator).Hierarchy, "CALIBHIER", "VALUE", "CODE", connection, transaction)

                        'calibration date
                        If Not DirectCast(calrMod, BxCalibrator).CalibrationDate.Equals(unsetDate) AndAlso _
                           Not DirectCast(calrMod, BxCalibrator).CalibrationDate.Equals(New DateTime(1900, 1, 1)) Then
                            ' A calibration date is stored only if it matches neither no-date
                            ' marker.
                            .Parameters.Item("CALDATE").Value = DirectCast(calrMod, BxCalibrator).CalibrationDate
                        Else
                            .Parameters.Item("CALDATE").Value = DBNull.Value
                        End If
                        'Interval and interval unit
                        If DirectCast(calrMod, BxCalibrator).IntervalUnit AndAlso DirectCast(calrMod, BxCalibrator).Interval Then
                            ' Both numbers are tested as Booleans, so the pair is stored only when
                            ' both are nonzero. For example, interval 12 with unit 0 stores NULL
                            ' in both columns, so one is never written without the other.
                            .Parameters.Item("INTERVAL").Value = DirectCast(calrMod, BxCalibrator).Interval
                            .Parameters.Item("INTERVALUNITCODE").Value = DirectCast(calrMod, BxCalibrator).IntervalUnit
                        Else
                            .Parameters.Item("INTERVAL").Value = DBNull.Value
                            .Parameters.Item("INTERVALUNITCODE").Value = DBNull.Value
                        End If

                        'Due Date
                        'When creating an extended version of this sub, remember to set the CalibrationDate to no date, (convert the value from calrMod.DueCaln.DueDate), but not here...
                        If Not DirectCast(calrMod, BxCalibrator).DueDate.Equals(unsetDate) AndAlso
                           Not DirectCast(calrMod, BxCalibrator).DueDate.Equals(New DateTime(1900, 1, 1)) AndAlso
                           DirectCast(calrMod, BxCalibrator).IntervalUnit AndAlso
                           DirectCast(calrMod, BxCalibrator).Interval Then
                            ' The due date is stored only when it is a real date and the interval
                            ' pair above was also stored.
                            .Parameters.Item("DUEDATE").Value = DirectCast(calrMod, BxCalibrator).DueDate

                        Else
                            .Parameters.Item("DUEDATE").Value = DBNull.Value
                        End If

                        'note
                        If DirectCast(calrMod, BxCalibrator).Note IsNot Nothing AndAlso DirectCast(calrMod, BxCalibrator).Note.Length > 0 Then
                            ' An empty note is stored as NULL.
                            .Parameters.Item("NOTE").Value = DirectCast(calrMod, BxCalibrator).Note
                        Else
                            .Parameters.Item("NOTE").Value = DBNull.Value
                        End If
                    Else

                        'Calibration Date
                        If calrMod.DueCaln IsNot Nothing AndAlso Not calrMod.DueCaln.LastCalnDate.Equals(unsetDate) AndAlso Not calrMod.DueCaln.LastCalnDate.Equals(New DateTime(1900, 1, 1)) Then
                            ' This branch treats both no-date markers as no date. The value is passed
                            ' as a short date string in the current culture's format.
                            .Parameters.Item("CALDATE").Value = calrMod.DueCaln.LastCalnDate.ToShortDateString
                        Else
                            .Parameters.Item("CALDATE").Value = DBNull.Value
                        End If

                        'Interval and interval unit
                        If calrMod.DueCaln IsNot Nothing AndAlso calrMod.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED AndAlso calrMod.DueCaln.DispValue Then
                            ' The interval is stored only when a DueCaln exists, its unit is
                            ' defined and DispValue is nonzero. For example, DispValue 6 with a
                            ' defined unit stores 6 and the unit's integer value from CInt.
                            .Parameters.Item("INTERVAL").Value = calrMod.DueCaln.DispValue
                            .Parameters.Item("INTERVALUNITCODE").Value = CInt(calrMod.DueCaln.IntervalUnit)
                        Else
                            .Parameters.Item("INTERVAL").Value = DBNull.Value
                            .Parameters.Item("INTERVALUNITCODE").Value = DBNull.Value
                        End If

                        'Due Date
                        'When creating an extended version of this sub, remember to set the CalibrationDate to no date, (convert the value from calrMod.DueCaln.DueDate), but not here...
                        If calrMod.DueCaln IsNot Nothing AndAlso Not calrMod.DueCaln.DueDate.Equals(unsetDate) AndAlso Not calrMod.DueCaln.DueDate.Equals(New DateTime(1900, 1, 1)) AndAlso calrMod.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED AndAlso calrMod.DueCaln.DispValue Then
                            ' The due date needs the same interval conditions as above, plus a
                            ' date that matches neither marker.
                            .Parameters.Item("DUEDATE").Value = calrMod.DueCaln.DueDate.ToShortDateString
                        Else
                            .Parameters.Item("DUEDATE").Value = DBNull.Value
                        End If

                        'is active
                        .Parameters.Item("ISACTIVE").Value = 1

                        'cover factor
                        .Parameters.Item("COVERFACT").Value = 2
                    End If

                    ' No exception is caught here, so a failed insert leaves the function without
                    ' a result and the caller must deal with the transaction.
                    .ExecuteNonQuery()

                    'Get the last calibratorCode (the one the calibrator just added has)
                    Dim LastCalCode As Integer = 0
                    ' The code is read immediately after the insert, on the same connection and
                    ' transaction.
                    LastCalCode = GetLastCalCode(connection, transaction)

                    cmdUpdateCalCode.Connection = connection
                    cmdUpdateCalCode.Transaction = transaction
                    cmdUpdateCalCode.Parameters.Item("CALIBRATORCODE").Value = LastCalCode
                    ' One code fills both parameters of cmdUpdateCalCode, so the update writes the
                    ' new row's own code into the row that carries that code.
                    cmdUpdateCalCode.Parameters.Item("CODE").Value = LastCalCode

                    cmdUpdateCalCode.ExecuteNonQuery()
                    ' Assigning to the function name sets its return value. This is the only place
                    ' that sets True; every other path returns the default False.
                    AddModuleAsCalibratorToDatabase = True
                End With
            End If
        Else
            ' The calibrator already exists, so its row is updated instead of inserted. The
            ' result stays False: the callers' flags mark only modules that were added.
            UpdateModAsCalibratorDataToDatabase(calrMod, connection, transaction) 'As a module
        End If
    End Function

    ''' <summary>
    ''' This method will add a module to the database. 
    ''' </summary>
    ''' <param name="calModule">The module we want to add.</param>
    ''' <param name="connection">The OleDb connection we want to use.</param>
    ''' <param name="transaction">The OleDb transaction we use to make a coherent DB change.</param>
    ''' <returns>A Boolean signalling success.</returns>
    Function AddModuleToDatabase(ByVal calModule As [Module], ByVal CalModelCode As Integer, ByVal LastCalCode As Integer, _
                                       ByVal connection As System.Data.IDbConnection, _
                                       ByVal transaction As System.Data.IDbTransaction, _
                                       Optional ByVal dsAllCalModuleCode As DataSet = Nothing, _
                                       Optional ByVal dsAllCalModules As DataSet = Nothing, _
                                       Optional ByVal dsAllModModelCode As DataSet = Nothing, _
                                       Optional ByVal mulAllMeasUnitData As MeasUnitsList = Nothing, _
                                       Optional ByVal dsValueCode() As DataSet = Nothing, _
                                       Optional ByVal dsModuleSpecs As DataSet = Nothing, _
                                       Optional ByVal dicModules As Dictionary(Of String, Integer) = Nothing _
                                       ) As Boolean
        ' The result starts as False. It becomes True after a complete insert, or for any BxModule
        ' that already exists.
        Dim blnReturn As Boolean = False

        ' The optional DataSet is passed through to the lookup. Nothing is passed when the caller
        ' supplied none.
        If GetCalModuleCodeFromCalID(calModule.GetModuleID, connection, transaction, dsAllCalModuleCode) Is DBNull.Value Then
            ' the module does not yet exist, insert it

            Dim modModelCode As Integer
            ' With a nonzero calibrator model code, the module model is first looked up under that
            ' calibrator model. If that fails, a lookup by model and manufacturer alone follows,
            ' and reference sensors use their own lookup.
            If CalModelCode Then
                modModelCode = GetModModelCode(calModule, CalModelCode, connection, transaction, dsAllModModelCode)
                If modModelCode = 0 Then
                    If TypeOf (calModule) IsNot RefSensor Then
                        modModelCode = GetModuleModelCode(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction, Nothing, Nothing)
                    Else
                        modModelCode = GetRefSensorModel(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction)
                    End If
                End If
            ElseIf calModule.Model.DbCode <> Nothing Then
                ' A DbCode that is already set on the model is used directly, without any lookup.
                modModelCode = calModule.Model.DbCode
            Else
                If TypeOf (calModule) IsNot RefSensor Then
                    modModelCode = GetModuleModelCode(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction, Nothing, Nothing)
                Else
                    modModelCode = GetRefSensorModel(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction)
                End If
            End If

            ' A code of 0 means no model was found, so a model row is built from the module's
            ' data. Its communication name is set to the model name.
            If modModelCode = 0 Then
                Dim modModelExt As New ModuleModelExt
                modModelExt.Manufacturer = calModule.Model.Manufacturer
                modModelExt.Model = calModule.Model.Model
                modModelExt.External = calModule.Model.External
                modModelExt.CommunicationName = calModule.Model.Model
                ' The IsWeight and IsReferenceSensor flags are set from the runtime type of the
                ' module, so each flag is explicitly True or False.
                If TypeOf (calModule) Is Weight Then
                    modModelExt.IsWeight = True
                Else
                    modModelExt.IsWeight = False
                End If

                If TypeOf (calModule) Is RefSensor Then
                    modModelExt.IsReferenceSensor = True
                Else
                    modModelExt.IsReferenceSensor = False
                End If

                ' After the insert, the matching lookup runs again to get the generated code.
                AddModuleModelToDatabase(modModelExt, connection, transaction)

                If TypeOf (calModule) IsNot RefSensor Then
                    modModelCode = GetModuleModelCode(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction, Nothing, Nothing)
                Else
                    modModelCode = GetRefSensorModel(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction)
                End If

                ' On Integers, <> Nothing means nonzero. A link to the calibrator model is added
                ' only when both codes are known and the new model is not a reference sensor.
                If CalModelCode <> Nothing AndAlso modModelCode <> Nothing AndAlso modModelExt.IsReferenceSensor = False Then
                    With cmdAddCalibratorAndModuleModelLink
                        ClearParameters(.Parameters)
                        .Connection = connection
                        .Transaction = transaction
                        .Parameters.Item("CALMODELCODE").Value = CalModelCode
                        .Parameters.Item("MODMODELCODE").Value = modModelCode
                        .ExecuteNonQuery()
                    End With
                End If

            ElseIf CalModelCode <> Nothing AndAlso modModelCode <> Nothing AndAlso TypeOf (calModule) IsNot RefSensor AndAlso IsExistingLink(CalModelCode, modModelCode, connection, transaction) = False Then
                'Model exists already, but the link is not present: add it
                With cmdAddCalibratorAndModuleModelLink
                    ' This branch covers a model that already exists. The link is inserted only
                    ' when IsExistingLink reports none, so an existing link is not added again.
                    ClearParameters(.Parameters)
                    .Connection = connection
                    .Transaction = transaction
                    .Parameters.Item("CALMODELCODE").Value = CalModelCode
                    .Parameters.Item("MODMODELCODE").Value = modModelCode
                    .ExecuteNonQuery()
                End With
            End If

            ' Without a nonzero model code, no module row is inserted and the function returns
            ' False.
            If modModelCode Then
                'Insert the module in the DB
                With cmdAddModule
                    .Connection = connection
                    .Transaction = transaction

                    ' The module is tied to the calibrator only when a calibrator code was given
                    ' and IsExternal returns False. Otherwise CALIBRATORCODE is NULL.
                    If LastCalCode <> Nothing AndAlso IsExternal(modModelCode, connection, transaction, Nothing) = False Then
                        .Parameters.Item("CALIBRATORCODE").Value = LastCalCode
                    Else
                        .Parameters.Item("CALIBRATORCODE").Value = DBNull.Value
                    End If

                    .Parameters.Item("MODMODELCODE").Value = modModelCode

                    If calModule.SerialNbr IsNot Nothing AndAlso calModule.SerialNbr.Length > 0 Then
                        .Parameters.Item("SERNO").Value = calModule.SerialNbr
                    Else
                        .Parameters.Item("SERNO").Value = DBNull.Value
                    End If

                    If calModule.Certification IsNot Nothing AndAlso calModule.Certification.Trim.Length > 0 Then
                        .Parameters.Item("TRACEDOC").Value = calModule.Certification
                    Else
                        .Parameters.Item("TRACEDOC").Value = DBNull.Value
                    End If

                    ' In this branch every field comes from the BxModule itself, and dates are
                    ' passed as DateTime values.
                    If TypeOf (calModule) Is BxModule Then
                        'B-xCal Extended version
                        'asset number
                        If DirectCast(calModule, BxModule).AssetNbr IsNot Nothing AndAlso DirectCast(calModule, BxModule).AssetNbr.Length > 0 Then
                            .Parameters.Item("ASSETNUMBER").Value = DirectCast(calModule, BxModule).AssetNbr
                        Else
                            .Parameters.Item("ASSETNUMBER").Value = DBNull.Value
                        End If

                        'Is active
                        If DirectCast(calModule, BxModule).IsActive Then
                            .Parameters.Item("ISACTIVE").Value = 1
                        Else
                            .Parameters.Item("ISACTIVE").Value = 0
                        End If

                        'Automatic specs
                        If DirectCast(calModule, BxModule).AutomaticSpecsUpdate Then
                            .Parameters.Item("AUTOMATICSPECS").Value = 1
                        Else
                            .Parameters.Item("AUTOMATICSPECS").Value = 0
                        End If

                        'purchase date
                        If Not DirectCast(calModule, BxModule).PurchDate.Equals(New DateTime()) AndAlso Not DirectCast(calModule, BxModule).PurchDate.Equals(New DateTime(1900, 1, 1)) Then
                            .Parameters.Item("PURCHDATE").Value = DirectCast(calModule, BxModule).PurchDate
                        Else
                            .Parameters.Item("PURCHDATE").Value = DBNull.Value
                        End If

                        'note
                        If DirectCast(calModule, BxModule).Note IsNot Nothing AndAlso DirectCast(calModule, BxModule).Note.Length > 0 Then
                            .Parameters.Item("NOTE").Value = DirectCast(calModule, BxModule).Note
                        Else
                            .Parameters.Item("NOTE").Value = DBNull.Value
                        End If

                        ' Both no-date markers are stored as NULL, following the same rule as the
                        ' purchase date above.
                        If Not DirectCast(calModule, BxModule).CalibrationDate.Equals(New DateTime()) AndAlso Not DirectCast(calModule, BxModule).CalibrationDate.Equals(New DateTime(1900, 1, 1)) Then
                            .Parameters.Item("CALDATE").Value = DirectCast(calModule, BxModule).CalibrationDate
                        Else
                            .Parameters.Item("CALDATE").Value = DBNull.Value
                        End If

                        'Interval and interval unit
                        If DirectCast(calModule, BxModule).IntervalUnit AndAlso DirectCast(calModule, BxModule).Interval Then
                            .Parameters.Item("INTERVAL").Value = DirectCast(calModule, BxModule).Interval
                            .Parameters.Item("INTERVALUNITCODE").Value = DirectCast(calModule, BxModule).IntervalUnit
                        Else
                            .Parameters.Item("INTERVAL").Value = DBNull.Value
                            .Parameters.Item("INTERVALUNITCODE").Value = DBNull.Value
                        End If

                        'Due Date
                        'When creating an extended version of this sub, remember to set the CalibrationDate to no date, (convert the value from calmod.DueCaln.DueDate), but not here...
                        If Not DirectCast(calModule, BxModule).DueDate.Equals(New DateTime()) AndAlso
                           Not DirectCast(calModule, BxModule).DueDate.Equals(New DateTime(1900, 1, 1)) AndAlso
                           DirectCast(calModule, BxModule).IntervalUnit AndAlso
                           DirectCast(calModule, BxModule).Interval Then

                            .Parameters.Item("DUEDATE").Value = DirectCast(calModule, BxModule).DueDate

                        Else
                            .Parameters.Item("DUEDATE").Value = DBNull.Value
                        End If

                        'calibration laboratories
                        If calModule.CalnLabs IsNot Nothing AndAlso calModule.CalnLabs.Length > 0 Then
                            .Parameters.Item("CALLABORATORY").Value = calModule.CalnLabs
                        Else
                            .Parameters.Item("CALLABORATORY").Value = DBNull.Value
                        End If
                    Else

                        'is active
                        .Parameters.Item("ISACTIVE").Value = 1

                        'Calibration Date
                        If calModule.DueCaln IsNot Nothing AndAlso Not calModule.DueCaln.LastCalnDate.Equals(New DateTime()) AndAlso Not calModule.DueCaln.LastCalnDate.Equals(New DateTime(1900, 1, 1)) Then
                            .Parameters.Item("CALDATE").Value = calModule.DueCaln.LastCalnDate.ToShortDateString
                        Else
                            .Parameters.Item("CALDATE").Value = DBNull.Value
                        End If

                        'Interval and interval unit
                        If calModule.DueCaln IsNot Nothing AndAlso calModule.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue Then
                            .Parameters.Item("INTERVAL").Value = calModule.DueCaln.DispValue
                            .Parameters.Item("INTERVALUNITCODE").Value = CInt(calModule.DueCaln.IntervalUnit)
                        Else
                            .Parameters.Item("INTERVAL").Value = DBNull.Value
                            .Parameters.Item("INTERVALUNITCODE").Value = DBNull.Value
                        End If

                        'Due Date
                        If calModule.DueCaln IsNot Nothing AndAlso Not calModule.DueCaln.DueDate.Equals(New DateTime()) AndAlso Not calModule.DueCaln.DueDate.Equals(New DateTime(1900, 1, 1)) AndAlso calModule.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue Then
                            'When creating an extended version of this sub, remember to set the CalibrationDate to no date, (convert the value from calmod.DueCaln.DueDate), but not here...
                            .Parameters.Item("DUEDATE").Value = calModule.DueCaln.DueDate.ToShortDateString
                        Else
                            .Parameters.Item("DUEDATE").Value = DBNull.Value
                        End If

                        'Automatic specs
                        If TypeOf (calModule) IsNot BxModule Then
                            ' The module must be a MeasModule here, or DirectCast throws.
                            ' Automatic specs are set to 1 only when the module has at least one
                            ' spec, and the same count later decides how ranges are added.
                            If DirectCast(calModule, MeasModule).Specs.Count > 0 Then
                                .Parameters.Item("AUTOMATICSPECS").Value = 1
                            Else
                                .Parameters.Item("AUTOMATICSPECS").Value = 0
                            End If
                        Else
                            .Parameters.Item("AUTOMATICSPECS").Value = 0
                        End If
                    End If

                    ' This runs the module insert. The new row's code is read back next in the
                    ' same way as for calibrators.
                    .ExecuteNonQuery()

                    'Get the last calModuleCode (the one the calibrator just added has)
                    Dim LastModCode As Integer = 0
                    LastModCode = GetLastModCode(connection, transaction)
                    cmdUpdateModCode.Connection = connection
                    cmdUpdateModCode.Transaction = transaction
                    cmdUpdateModCode.Parameters.Item("CALMODULECODE").Value = LastModCode
                    cmdUpdateModCode.Parameters.Item("CODE").Value = LastModCode
                    ' The read-back code fills both parameters, and LastModCode is then used as
                    ' the parent code for access groups and ranges.
                    cmdUpdateModCode.ExecuteNonQuery()

                    'accessibility
                    If TypeOf (calModule) Is BxModule Then
                        ' Each access group is inserted separately. An OleDbException on one group
                        ' is ignored, so the loop goes on and the method still returns True, but
                        ' other exception types propagate.
                        For Each Group As Integer In DirectCast(calModule, BxModule).Accessibility
                            Try
                                With cmdAddModuleAccessability
                                    .Connection = connection
                                    .Transaction = transaction
                                    .Parameters.Item("CALMODULECODE").Value = LastModCode
                                    .Parameters.Item("PGRPCODE").Value = Group
                                    .ExecuteNonQuery()
                                End With
                            Catch ex As OleDb.OleDbException
                                'Add nothing
                            End Try
                        Next
                    End If

                    'Adding measuring ranges
                    If TypeOf (calModule) IsNot BxModule AndAlso DirectCast(calModule, MeasModule).Specs.Count > 0 Then
                        ' The AndAlso in the test above keeps BxModule values away from the
                        ' MeasModule cast. Each spec of a non-Bx module adds one range under the
                        ' new module code.
                        For Each spec As ModuleSpecs In DirectCast(calModule, MeasModule).Specs

                            AddModRangeFromCalibrator(spec, LastModCode, connection, transaction)

                        Next
                    Else


                        ' A BxModule with a module dictionary copies its ranges from an existing
                        ' module, found by using the module's ToString value as the key.
                        If TypeOf (calModule) Is BxModule AndAlso Not dicModules Is Nothing Then


                            Dim intModId As Integer

                            ' If the key is missing, TryGetValue leaves intModId at 0, and that 0
                            ' is still passed on to AddModRangeFromModRange.
                            dicModules.TryGetValue(calModule.ToString(), intModId)

                            AddModRangeFromModRange(intModId, LastModCode, connection, transaction)

                        Else
                            ' This path covers non-Bx modules with no specs and Bx modules without
                            ' a dictionary. Both get standard ranges.
                            AddModRangeFromStdRange(LastModCode, connection, transaction)
                        End If



                    End If

                    ' This point is reached only after the insert, code update, access groups and
                    ' ranges have all completed without an uncaught exception.
                    blnReturn = True

                End With
            End If
        Else 'If the SN/TR already exists, update only certain fields of the module row (merge with already existing values, and eventually override).

            ' the module may already exist
            ' In the case of BxModules we do not need to deal with accessibilities, because they can not be 
            ' added in existing modules. So this is handled only in not add but update module method

            'Skip Bx modules that were removed
            If TypeOf (calModule) IsNot BxModule Or (TypeOf (calModule) Is BxModule AndAlso Not DirectCast(calModule, BxModule).Removed) Then

                'Update the module data.
                UpdateModuleDataToDatabase(calModule, LastCalCode, CalModelCode, connection, transaction, dsAllCalModuleCode, dsAllCalModules, dsAllModModelCode, mulAllMeasUnitData, dsValueCode, dsModuleSpecs)
            End If

            ' An existing BxModule returns True even when it is marked Removed and therefore was
            ' not updated. An existing non-Bx module returns False after its update.
            If TypeOf (calModule) Is BxModule Then

                blnReturn = True

            Else
                blnReturn = False
            End If
        End If

        ' The result is True after a new insert, True for any existing BxModule, and False in
        ' every other case.
        Return blnReturn
    End Function

#End Region

#End Region

End Class
