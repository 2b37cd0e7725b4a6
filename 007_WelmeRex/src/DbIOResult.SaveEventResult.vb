Imports System.ComponentModel
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports AldeNex
Imports ValleRo.RenleRo
Imports ValtaRa
Imports ValtaRa.Constants
Imports TalbedexLang
#If Not DG Then
Imports System.Data.OleDb
#End If
Partial Public Class DbIOResult
    Inherits Component

#Region "Public Functions and Subroutines"
    ''' <summary>
    ''' Save an EventResult in Event History tables
    ''' </summary>
    ''' <param name="productVersion">Type: String
    ''' Value is used in History Event.
    ''' </param>
    ''' <param name="eventResult">Type: EventResult
    ''' All properties of the EventResult are saved.
    ''' </param>
    ''' <param name="user">Type: User
    ''' This user is used as event owner.
    ''' </param>
    ''' <param name="sPlantSeparator">Type: Character
    ''' Character used to separate strings for each hierarchy level.
    ''' </param>
    ''' <param name="connection">Database connection to use
    ''' </param>
    ''' <param name="transaction">Transaction to use
    ''' </param>
    ''' <returns>EventInfo
    ''' This object contains information about the newly created event.
    ''' </returns>
    ''' <remarks>
    ''' A new record is added to every history event table. The data
    ''' is read from various objects current tables and are inserted in
    ''' the history tables (copy from current to history).
    ''' </remarks>
    Public Function SaveEventResult(
                                  ByVal productVersion As String,
                                  ByVal eventResult As EventResult,
                                  ByVal user As ValleRo.RenleRo.User,
                                  ByVal sPlantSeparator As Char,
                                  ByVal certGenOption As Boolean,
                                  ByVal calRefOption As Boolean,
                                  ByVal calList As CalibratorList,
                                  ByVal dueForCalibrationInterval As QuantityValue,
                                  ByVal connection As IDbConnection,
                                  ByVal transaction As IDbTransaction
                                  ) As EventInfo

        ' The count is read inside its own Try, so a failure there leaves 0 instead of stopping
        ' the save. The Repeats list is still used directly for numbering below.
        Dim l_repeat_count = 0
        ' l_repeat_count is read again only in the final ElseIf, where it decides whether the
        ' missing-data exception is raised. The numbering loops and the main branch call
        ' Repeats.Count() themselves. A failure there is therefore not absorbed by this Try; it
        ' goes to the outer Catch and then to the caller.
        Try
            ' The count is taken before the checklist test and before the repeat numbering. It
            ' records how many repeats the list held on entry, not how many of them later produce
            ' result rows, since repeats without points write none.
            l_repeat_count = eventResult.Repeats.Count
        Catch
        End Try

        ' Checklist functions keep their points as they are. All other functions get equal skipped
        ' status set on their points before anything is stored.
        If Not eventResult.InstruFunction.IsCheckList Then
            ' This runs before the repeat numbering and before any point is written. Every later
            ' read of point data in this method, including the result row values and the call to
            ' InsertResultPoints, therefore happens after the status is set. Checklist functions
            ' skip it and are stored with their point status untouched.
            eventResult.SetEqualSkippedStatusForPoints()
        End If

        ' These settings are kept in fields for the helpers called during this save. They stay set
        ' on the instance after the call returns, and each call overwrites the previous call's
        ' values.
        Me._certGenOption = certGenOption
        ' The three assignments happen before the first database call of this method. Any method
        ' reached from here on therefore reads this call's option flags and calibrator list, not
        ' those left on the instance by an earlier call.
        Me._calRefOption = calRefOption
        ' calList is stored as given, including Nothing. No check on it is made here, so any
        ' method that reads the field has to deal with an empty value itself.
        Me._calibratorList = calList
        ' Make sure that properties on Categories are complete if a CategoryCode is available.
        Me._dbioInstrument.DetermineCategoriesIfUndefined(eventResult.InstruFunction)
        ' In case of error, reader must be closed before the transaction can be rolled back.
        ' It seems that SQL-server has problems handling a rollback when the reader is not closed.
        Dim reader As OleDbDataReader = Nothing
        ' Each step below that opens a data reader assigns it to this one variable. When something
        ' fails, the Catch can only reach the most recently assigned reader, so each step closes
        ' its own reader before the next step opens another one.
        Try
            ' InstruFunction must be an Instrument, or the cast throws InvalidCastException. The
            ' joint info supplies the position, device and function codes that key every step
            ' below.
            Dim jointInfo = Me._dbioInstrument.GetJointInfo(CType(eventResult.InstruFunction, Instrument).DeviceID, CType(eventResult.InstruFunction, Instrument).PositionID, eventResult.InstruFunction.ChannelNumber, connection, transaction)
            ' EventInfo starts from the joint info. Its EventCode is filled in only once the event
            ' row has been inserted.
            Dim eventInfo As EventInfo = New EventInfo(jointInfo)

            ' Numbering restarts at 1 on every call. As-found and as-left repeats have any old
            ' RepeatNr overwritten, so saving the same EventResult twice gives those repeats the
            ' same numbers both times.
            Dim nextRepeatNr As Integer = 1

            ' As-found repeats are numbered first and as-left repeats continue from the next
            ' number, whatever their order in the list. Example: phases AsLeft, AsFound, AsFound,
            ' AsLeft get RepeatNr 3, 1, 2, 4. Repeats with any other phase keep the RepeatNr they
            ' already had.
            For I As Integer = 0 To eventResult.Repeats.Count() - 1
                ' When no repeat is as-found, nextRepeatNr is still 1 as the as-left pass starts,
                ' so the as-left repeats are then numbered from 1 upward.
                If eventResult.Repeats.Item(I).CalnPhase = CalnPhases.AsFound Then
                    ' This RepeatNr is later written to REPEATNO of the repeat's result row. The
                    ' stored order therefore follows these numbers, not the position of the repeat
                    ' in the list.
                    eventResult.Repeats.Item(I).RepeatNr = nextRepeatNr
                    nextRepeatNr += 1
                End If
            Next


            ' nextRepeatNr carries over from the first pass, so as-left numbers never overlap as-found
            ' numbers. This loop must stay after the as-found loop.
            For I As Integer = 0 To eventResult.Repeats.Count() - 1
                ' Example: with two as-found repeats, the first pass leaves nextRepeatNr at 3. The
                ' first as-left repeat in list order then gets 3 and the next one gets 4, whatever
                ' their place in the list.
                If eventResult.Repeats.Item(I).CalnPhase = CalnPhases.AsLeft Then
                    eventResult.Repeats.Item(I).RepeatNr = nextRepeatNr
                    nextRepeatNr += 1
                End If
            Next
            ' add the event.
            If eventResult.Repeats.Count() > 0 Then

                ' Save the event: insert a record in History_Event
                'parameters
                Helpers.ClearParameters(cmdInsertEvent.Parameters)

                ' This command object belongs to the instance and is reused by every call, so its
                ' connection and transaction are set again here from the arguments. The parameters
                ' were cleared just above, and each parameter named in this block is assigned
                ' before ExecuteNonQuery.
                With cmdInsertEvent
                    .Connection = connection
                    .Transaction = transaction
                    ' Only a custom transfer curve has an interpolation mode. Every other
                    ' relationship, and no relationship, stores 0. The cast relies on a custom
                    ' curve relationship always being a TrUserDefinedCalPoints.
                    If eventResult.InstruFunction.Relationship IsNot Nothing AndAlso eventResult.InstruFunction.Relationship.TrFunType = TrFunTypes.RelnUsesCustomCurve Then
                        ' CInt turns the InterpolationMode enum into its integer value for the
                        ' parameter. Only this line reads the custom curve object. The transfer
                        ' curve points copied further down come from the database, not from this
                        ' object.
                        .Parameters("INTERPOLATIONMODE").Value = CInt(CType(eventResult.InstruFunction.Relationship, TrUserDefinedCalPoints).InterpolationMode)
                    Else
                        ' 0 is stored both when there is no relationship and when the relationship
                        ' is of any other type. The interpolation column alone therefore cannot
                        ' tell those two cases apart; TRANSFCODE in function history can.
                        .Parameters("INTERPOLATIONMODE").Value = 0
                    End If
                    ' productVersion is written as given. This method neither checks nor shortens
                    ' it, so any limit on its length is left to the database column.
                    .Parameters("CMXVERSION").Value = productVersion
                    ' EVENTTIME holds the full local event time, including the time of day, even
                    ' when ShowDateOnly is set. Only the repeat times and the repeat UTC times are
                    ' cut to midnight further down.
                    .Parameters("EVENTTIME").Value = eventResult.Time
                    ' The event row receives ShowDateOnly as the integer 1 or 0. Each result row
                    ' later receives the Boolean itself in its own SHOWDATEONLY parameter.
                    If eventResult.ShowDateOnly Then
                        .Parameters("SHOWDATEONLY").Value = 1
                    Else
                        .Parameters("SHOWDATEONLY").Value = 0
                    End If
                    ' A CalibrationTimeUTCOffset equal to TimeSpan.MinValue means no offset was
                    ' recorded. UTCTIME then comes from the time zone when there is one and is
                    ' null otherwise. Both sides pass through GetTimespanWithoutMs, so the
                    ' sentinel test compares like with like.
                    If GetTimespanWithoutMs(eventResult.CalibrationTimeUTCOffset) = GetTimespanWithoutMs(TimeSpan.MinValue) Then
                        ' Without a recorded offset, UTC comes from the time zone object's
                        ' ToUniversalTime, so that object decides whether daylight saving applies.
                        ' CalibrationTimeIsDaylightSavingTime is read only in the offset branch
                        ' below.
                        If eventResult.TimeZone IsNot Nothing Then
                            .Parameters("UTCTIME").Value = eventResult.TimeZone.ToUniversalTime(eventResult.Time)
                        Else
                            ' With neither a recorded offset nor a time zone, this method has
                            ' nothing left to derive UTC from, so the column is stored as null.
                            .Parameters("UTCTIME").Value = DBNull.Value
                        End If
                    Else
                        ' With a recorded offset, UTC is the local time minus the offset, minus
                        ' one more hour when the time is flagged as daylight saving time. Example:
                        ' 10:00 with offset +01:00 gives 09:00, or 08:00 when flagged.
                        If eventResult.CalibrationTimeIsDaylightSavingTime Then
                            ' The extra hour is subtracted after the offset, so the flag and the
                            ' offset act independently. Example: an offset of +00:00 with the flag
                            ' set still stores a time one hour before the local event time.
                            .Parameters("UTCTIME").Value = (eventResult.Time - eventResult.CalibrationTimeUTCOffset).AddHours(-1)
                        Else
                            ' Subtracting a TimeSpan from a DateTime yields a DateTime, so UTCTIME
                            ' gets a date value here, as it does in the time zone branch.
                            .Parameters("UTCTIME").Value = eventResult.Time - eventResult.CalibrationTimeUTCOffset
                        End If
                    End If

                    ' DEVFUNCCODE is stored even when it is 0. Only the position function code and
                    ' position code below turn 0 into null.
                    .Parameters("DEVFUNCCODE").Value = jointInfo.DevFuncCode
                    ' A zero position function code or position code is stored as null rather than
                    ' 0.
                    If jointInfo.PosFuncCode = 0 Then
                        ' The position function code and position code are tested separately, so
                        ' one of them can be null while the other holds a value.
                        .Parameters("POSFUNCCODE").Value = DBNull.Value
                    Else
                        .Parameters("POSFUNCCODE").Value = jointInfo.PosFuncCode
                    End If
                    ' The same zero test on PosCode later decides whether position history and
                    ' position document links are written at all. Example: PosCode 0 stores a null
                    ' POSCODE here and skips the whole position step.
                    If jointInfo.PosCode = 0 Then
                        .Parameters("POSCODE").Value = DBNull.Value
                    Else
                        .Parameters("POSCODE").Value = jointInfo.PosCode
                    End If
                    ' DEVCODE is stored without a zero test, like DEVFUNCCODE. The device history
                    ' step below also runs without one, so it is attempted for every event that is
                    ' saved.
                    .Parameters("DEVCODE").Value = jointInfo.DevCode
                    ' CInt stores the integer value of the function's EventClass enum.
                    .Parameters("EVENTCLASSCODE").Value = CInt(eventResult.InstruFunction.EventClass)
                    ' The joint time is stored only when the joint status is nonzero. Status 0
                    ' stores a null time.
                    If jointInfo.JointStatus = 0 Then
                        .Parameters("JOINTTIME").Value = DBNull.Value
                    Else
                        .Parameters("JOINTTIME").Value = jointInfo.JointTime
                    End If
                    ' JOINTSTATUS is stored even when it is 0. A row with status 0 therefore holds
                    ' a status value but a null JOINTTIME.
                    .Parameters("JOINTSTATUS").Value = jointInfo.JointStatus
                    ' Each new event is stored as valid, with no calibration module, maintenance
                    ' or modified range link.
                    .Parameters("ISVALIDEVENT").Value = 1
                    ' These three links are always null on an event created here, and nothing
                    ' later in this method fills them.
                    .Parameters("CALMODULECODE").Value = DBNull.Value
                    .Parameters("MAINTCODE").Value = DBNull.Value
                    .Parameters("MODRNGCODE").Value = DBNull.Value
                    ' With certificate generation on, the number comes from _objectTagDelegate and
                    ' is cut to 64 characters; Left keeps shorter strings whole. Without it, an
                    ' empty or missing CertNo stores null.
                    If Me._certGenOption Then
                        ' In this branch eventResult.CertNo is not read at all; the certificate
                        ' number comes only from the delegate. Example: a generated number of 70
                        ' characters stores its first 64.
                        .Parameters("CERTIFICATENO").Value = Left(Me._objectTagDelegate(), 64)
                    Else
                        If eventResult.CertNo IsNot Nothing AndAlso eventResult.CertNo.Length > 0 Then
                            ' A supplied CertNo is stored at full length. Only the generated
                            ' number is cut to 64 characters.
                            .Parameters("CERTIFICATENO").Value = eventResult.CertNo
                        Else
                            .Parameters("CERTIFICATENO").Value = DBNull.Value
                        End If
                    End If
                    ' The event row is written only when the list has at least one repeat. An
                    ' empty list leaves no event row and no history rows, and the method goes
                    ' straight to the data-changed event.
                    .ExecuteNonQuery()
                End With
                ' The event code must be read right after the event insert and on the same
                ' transaction. Every history row, document link, result row and average below is
                ' keyed on it, so no other event insert may run in between.
                eventInfo.EventCode = Me.GetLatestEventCode(connection, transaction)

                ' Fetch data from current tables and insert in history tables, but only
                ' for those tables where something can be changed.
                '--------------------------------
                ' Set data in history Position
                '--------------------------------
                If jointInfo.PosCode <> 0 Then
                    'parameters
                    Helpers.ClearParameters(cmdSelectOrigPosition.Parameters)
                    ' get original data
                    With cmdSelectOrigPosition
                        ' Position history and position document links are written only when the
                        ' joint has a position code. A zero code skips straight to the device.
                        .Connection = connection
                        .Transaction = transaction
                        ' The position row is looked up by the joint's PosCode, which the
                        ' enclosing test guarantees is nonzero here.
                        .Parameters("POSCODE").Value = jointInfo.PosCode
                        ' The Read result is not checked, so the position row must exist. Reading
                        ' a column with no current row throws and aborts the save.
                        reader = .ExecuteReader(CommandBehavior.SingleRow)
                        reader.Read()
                    End With
                    ' insert in history table
                    'parameters
                    Helpers.ClearParameters(cmdInsertPosHistory.Parameters)

                    With cmdInsertPosHistory
                        .Connection = connection
                        .Transaction = transaction
                        ' Every position history row is keyed by the event code read after the
                        ' event insert, which ties it to this one event.
                        .Parameters("EVENTCODE").Value = eventInfo.EventCode
                        ' POSID comes from the instrument object in memory. Every other position
                        ' column comes from the stored row, the same split that DEVID uses for the
                        ' device.
                        .Parameters("POSID").Value = CType(eventResult.InstruFunction, Instrument).PositionID
                        ' ISACTIVE, NAME and LOCATION are copied as values from the stored
                        ' position row, so this history row keeps them as they were at this save.
                        .Parameters("ISACTIVE").Value = reader("ISACTIVE")
                        .Parameters("NAME").Value = reader("NAME")
                        .Parameters("LOCATION").Value = reader("LOCATION")
                        ' Manufacturer and model ID are joined as "manufacturer : model" only when
                        ' both are set. Otherwise only the model ID is stored, and that may itself
                        ' be null. Example: manufacturer M and model 100 give "M : 100". The same
                        ' rule applies to the secondary and tertiary models.
                        If reader("PRIMMODELMANUF") IsNot DBNull.Value And reader("PRIMMODELID") IsNot DBNull.Value Then
                            .Parameters("PRIMMODEL").Value = CStr(reader("PRIMMODELMANUF")) & " : " & CStr(reader("PRIMMODELID"))
                        Else
                            ' When the model ID is null this stores DBNull. A manufacturer
                            ' recorded without a model ID is then not kept in history at all.
                            .Parameters("PRIMMODEL").Value = reader("PRIMMODELID")
                        End If
                        If reader("SECNDMODELMANUF") IsNot DBNull.Value And reader("SECNDMODELID") IsNot DBNull.Value Then
                            .Parameters("SECNDMODEL").Value = CStr(reader("SECNDMODELMANUF")) & " : " & CStr(reader("SECNDMODELID"))
                        Else
                            .Parameters("SECNDMODEL").Value = reader("SECNDMODELID")
                        End If
                        If reader("TERTMODELMANUF") IsNot DBNull.Value And reader("TERTMODELID") IsNot DBNull.Value Then
                            .Parameters("TERTMODEL").Value = CStr(reader("TERTMODELMANUF")) & " : " & CStr(reader("TERTMODELID"))
                        Else
                            .Parameters("TERTMODEL").Value = reader("TERTMODELID")
                        End If
                        ' PMEDCODE and PCONCODE are copied as raw codes. This method does not look
                        ' up what they mean.
                        .Parameters("PMEDCODE").Value = reader("PMEDCODE")
                        .Parameters("PCONCODE").Value = reader("PCONCODE")
                        ' WORKORDER is copied from the stored position row, not from the event
                        ' result or its repeats.
                        .Parameters("WORKORDER").Value = reader("WORKORDER")
                        ' The stored PERSON and PERSONGROUP columns are written to OWNERPERSON and
                        ' OWNERGROUP, because the column names differ between the current and
                        ' history tables.
                        .Parameters("OWNERPERSON").Value = reader("PERSON")
                        .Parameters("OWNERGROUP").Value = reader("PERSONGROUP")
                        .Parameters("NOTE").Value = reader("NOTE")
                        ' The five user text fields and the five user boolean fields are copied
                        ' one to one. A null in the stored row stays null in history.
                        .Parameters("UFTEXT1").Value = reader("UFTEXT1")
                        .Parameters("UFTEXT2").Value = reader("UFTEXT2")
                        .Parameters("UFTEXT3").Value = reader("UFTEXT3")
                        .Parameters("UFTEXT4").Value = reader("UFTEXT4")
                        .Parameters("UFTEXT5").Value = reader("UFTEXT5")
                        .Parameters("UFBOOLEAN1").Value = reader("UFBOOLEAN1")
                        .Parameters("UFBOOLEAN2").Value = reader("UFBOOLEAN2")
                        .Parameters("UFBOOLEAN3").Value = reader("UFBOOLEAN3")
                        .Parameters("UFBOOLEAN4").Value = reader("UFBOOLEAN4")
                        .Parameters("UFBOOLEAN5").Value = reader("UFBOOLEAN5")

                        ' A null plant code becomes 0 and is still passed to both plant lookups
                        ' below.
                        Dim positionPlantCode As Integer
                        If reader("PLANTCODE") IsNot DBNull.Value Then
                            ' CType goes through VB's runtime conversion, so a decimal or long
                            ' column value is also accepted as long as it fits in an Integer.
                            positionPlantCode = CType(reader("PLANTCODE"), Integer)
                        Else
                            ' Example: a position with no plant stores 0 here, and both plant
                            ' texts below are then computed for plant code 0.
                            positionPlantCode = 0
                        End If
                        ' The reader is closed only after the last column has been copied out of
                        ' it. It must be closed before the plant lookups and the insert below,
                        ' because they run further commands on the same connection and
                        ' transaction. A connection cannot serve other commands while a data
                        ' reader on it is still open.
                        reader.Close()

                        ' create and save PLANTSTRUCTURE and PLANTSTRUCTUREDESCRIPTION
                        Dim dbioPlant As New DbIOPlant
                        ' A new DbIOPlant is created for each save. It receives the same
                        ' connection and transaction, so its queries run inside this transaction
                        ' and only after the position reader has been closed.
                        Dim plantStructure = dbioPlant.GetFriendlyPathForPlant(positionPlantCode, sPlantSeparator, _
                            connection, _
                            transaction)
                        ' A missing or empty friendly path stores null.
                        If plantStructure IsNot Nothing AndAlso plantStructure.Length > 0 Then
                            .Parameters("PLANTSTRUCTURE").Value = plantStructure
                        Else
                            .Parameters("PLANTSTRUCTURE").Value = DBNull.Value
                        End If
                        ' The description is built from the same plant code and separator as the
                        ' path, so both texts describe the same chain of plant levels.
                        Dim plantStructDesc = dbioPlant.GetFriendlyDescriptionForPlant(positionPlantCode, sPlantSeparator, _
                            connection, _
                            transaction)
                        ' On Oracle the description is cut to its first 1000 characters. And
                        ' evaluates both sides, so this line reads Length even when not on Oracle.
                        ' GetFriendlyDescriptionForPlant must therefore return a string here, not
                        ' Nothing.
                        If (ValleRo.Helpers.IsOracle And plantStructDesc.Length > 1000) Then
                            ' Example: on Oracle, a 1500-character description keeps its first
                            ' 1000 characters. On any other database it is stored at full length.
                            plantStructDesc = Left(plantStructDesc, 1000)
                        End If
                        If plantStructDesc IsNot Nothing AndAlso plantStructDesc.Length > 0 Then
                            .Parameters("PLANTSTRUCTUREDESCRIPTION").Value = plantStructDesc
                        Else
                            .Parameters("PLANTSTRUCTUREDESCRIPTION").Value = DBNull.Value
                        End If

                        ' This insert writes the position history row. Its values are the columns
                        ' copied out of the stored row plus the two plant texts computed after the
                        ' reader was closed.
                        .ExecuteNonQuery()
                    End With
                    ' Position document links are copied once the position history row exists,
                    ' under the same event code.
                    Me.SaveDocumentLinksToHistory(jointInfo.PosCode, ParentTypes.Position, eventInfo.EventCode, connection, transaction)
                End If
                '--------------------------------
                ' Set data in history Device
                '--------------------------------
                ' get original data
                Helpers.ClearParameters(cmdSelectOrigDevice.Parameters)

                With cmdSelectOrigDevice
                    .Connection = connection
                    .Transaction = transaction
                    ' DEVCODE is used as given, including 0, because the device step has no zero
                    ' test like the one that guards the position step.
                    .Parameters("DEVCODE").Value = jointInfo.DevCode
                    ' As with the position, the device row is read with SingleRow and no check, so
                    ' the device must exist.
                    reader = .ExecuteReader(CommandBehavior.SingleRow)
                    reader.Read()
                End With
                ' insert in history table
                'parameters
                Helpers.ClearParameters(cmdInsertDeviceHistory.Parameters)

                With cmdInsertDeviceHistory
                    .Connection = connection
                    .Transaction = transaction
                    .Parameters("EVENTCODE").Value = eventInfo.EventCode
                    ' DEVID comes from the event result's instrument. Every other device column
                    ' comes from the stored device row.
                    .Parameters("DEVID").Value = CType(eventResult.InstruFunction, Instrument).DeviceID
                    ' The activity and auto-created flags record the device's stored state at the
                    ' moment of this save.
                    .Parameters("ISACTIVE").Value = reader("ISACTIVE")
                    .Parameters("AUTOCREATED").Value = reader("AUTOCREATED")
                    ' SERNO, PURCHDATE and the model columns are taken from the stored device row.
                    ' They describe the device as it is saved in the database when this event is
                    ' written, not any unsaved state of the instrument object.
                    .Parameters("SERNO").Value = reader("SERNO")
                    .Parameters("PURCHDATE").Value = reader("PURCHDATE")
                    ' The device's model ID and model name are copied into separate columns. They
                    ' are not joined into one text the way the position's model manufacturer and
                    ' model ID are.
                    .Parameters("MODELID").Value = reader("MODELID")
                    .Parameters("MODELNAME").Value = reader("MODELNAME")
                    .Parameters("MODELRANGE").Value = reader("MODELRANGE")
                    .Parameters("MODELWETPMATER").Value = reader("MODELWETPMATER")
                    .Parameters("MODELPROCESSCONNECTION").Value = reader("MODELPROCESSCONNECTION")
                    ' Range and weight values are read from columns without the MODEL prefix but
                    ' stored in the MODEL-prefixed history columns.
                    .Parameters("MODELPROTEMPRANGE").Value = reader("PROTEMPRANGE")
                    .Parameters("MODELENVTEMPRANGE").Value = reader("ENVTEMPRANGE")
                    .Parameters("MODELENVHUMIRANGE").Value = reader("ENVHUMIRANGE")
                    .Parameters("MODELWEIGHT").Value = reader("WEIGHT")
                    .Parameters("MANUFACTURER").Value = reader("MANUFACTURER")
                    ' As for the position, PERSON and PERSONGROUP are written to OWNERPERSON and
                    ' OWNERGROUP.
                    .Parameters("OWNERPERSON").Value = reader("PERSON")
                    .Parameters("OWNERGROUP").Value = reader("PERSONGROUP")
                    .Parameters("NOTE").Value = reader("NOTE")
                    .Parameters("UFTEXT1").Value = reader("UFTEXT1")
                    .Parameters("UFTEXT2").Value = reader("UFTEXT2")
                    .Parameters("UFTEXT3").Value = reader("UFTEXT3")
                    .Parameters("UFTEXT4").Value = reader("UFTEXT4")
                    .Parameters("UFTEXT5").Value = reader("UFTEXT5")
                    .Parameters("UFBOOLEAN1").Value = reader("UFBOOLEAN1")
                    .Parameters("UFBOOLEAN2").Value = reader("UFBOOLEAN2")
                    .Parameters("UFBOOLEAN3").Value = reader("UFBOOLEAN3")
                    .Parameters("UFBOOLEAN4").Value = reader("UFBOOLEAN4")
                    .Parameters("UFBOOLEAN5").Value = reader("UFBOOLEAN5")
                    ' SENSORSERIALNUMBER is the last column read before the reader is closed. Any
                    ' further device column has to be read above the Close.
                    .Parameters("SENSORSERIALNUMBER").Value = reader("SENSORSERIALNUMBER")
                    ' Every device column has already been copied, and the reader is closed before
                    ' ExecuteNonQuery, because the insert runs on the same connection as the
                    ' reader.
                    reader.Close()
                    .ExecuteNonQuery()
                End With
                ' Device document links are copied after the device history row and under the same
                ' event code. This runs whether or not the joint has a position.
                Me.SaveDocumentLinksToHistory(jointInfo.DevCode, ParentTypes.DEVICE, eventInfo.EventCode, connection, transaction)
                '--------------------------------
                ' Set data in history Function 
                '--------------------------------
                ' get original data
                Helpers.ClearParameters(cmdSelectOrigFunc.Parameters)

                With cmdSelectOrigFunc
                    .Connection = connection
                    .Transaction = transaction
                    ' The position-level function code is used when there is one, and the
                    ' device-level code otherwise. Each lookup below makes the same choice, so all
                    ' copied rows describe the same function.
                    If jointInfo.PosFuncCode <> 0 Then
                        .Parameters("FUNCCODE").Value = jointInfo.PosFuncCode
                    Else
                        .Parameters("FUNCCODE").Value = jointInfo.DevFuncCode
                    End If

                    ' The function row is read without checking the Read result. A missing
                    ' function row makes the column reads below throw, and the save is aborted
                    ' through the Catch.
                    reader = .ExecuteReader(CommandBehavior.SingleRow)
                    reader.Read()
                End With
                ' insert in history table
                'parameters
                Helpers.ClearParameters(cmdInsertFuncHistory.Parameters)

                With cmdInsertFuncHistory
                    .Connection = connection
                    .Transaction = transaction
                    .Parameters("EVENTCODE").Value = eventInfo.EventCode
                    ' TRANSFCODE, REPEATABILITYFORMULACODE and NAME come from the function in
                    ' memory, not the stored row, so they record what this calibration used.
                    If eventResult.InstruFunction.Relationship Is Nothing Then
                        ' A missing relationship stores null here, while the event row stored 0
                        ' for its interpolation mode in the same case.
                        .Parameters("TRANSFCODE").Value = DBNull.Value
                    Else
                        ' TRANSFCODE receives TrFunType for every relationship, whether it is a
                        ' custom curve or not.
                        .Parameters("TRANSFCODE").Value = eventResult.InstruFunction.Relationship.TrFunType
                    End If
                    ' POLYDEGREECODE comes from the stored row, even though the transfer type just
                    ' above comes from the object in memory.
                    .Parameters("POLYDEGREECODE").Value = reader("POLYDEGREECODE")
                    ' CInt stores the integer value of the repeatability formula enum taken from
                    ' the function in memory.
                    .Parameters("REPEATABILITYFORMULACODE").Value = CInt(eventResult.InstruFunction.RepeatabilityFormula)
                    ' A missing or empty name stores null.
                    If CType(eventResult.InstruFunction, Instrument).Name IsNot Nothing AndAlso CType(eventResult.InstruFunction, Instrument).Name.Length > 0 Then
                        .Parameters("NAME").Value = CType(eventResult.InstruFunction, Instrument).Name
                    Else
                        .Parameters("NAME").Value = DBNull.Value
                    End If
                    ' The switch set point, action and deadband of the stored row go to function
                    ' history. The result rows later store set and reset points from the
                    ' function's output object in memory, so the two places can hold different
                    ' values.
                    .Parameters("SWSETPOINT").Value = reader("SWSETPOINT")
                    .Parameters("SWSETACTION").Value = reader("SWSETACTION")
                    .Parameters("SWDEADBAND").Value = reader("SWDEADBAND")
                    .Parameters("INITCCNT").Value = reader("INITCCNT")
                    .Parameters("CALCNT").Value = reader("CALCNT")
                    .Parameters("NOTE").Value = reader("NOTE")
                    .Parameters("ABBREVIATION").Value = reader("ABBREVIATION")
                    .Parameters("SWRESETPOINT").Value = reader("SWRESETPOINT")
                    ' LASTMODIFYTIME records the function row's time as read here, before
                    ' cmdUpdateCurFunc runs below.
                    .Parameters("LASTMODIFYTIME").Value = reader("LASTMODIFYTIME")
                    .Parameters("CHANNELNUMBER").Value = reader("CHANNELNUMBER")
                    .Parameters("UFTEXT1").Value = reader("UFTEXT1")
                    .Parameters("UFTEXT2").Value = reader("UFTEXT2")
                    .Parameters("UFTEXT3").Value = reader("UFTEXT3")
                    .Parameters("UFTEXT4").Value = reader("UFTEXT4")
                    .Parameters("UFTEXT5").Value = reader("UFTEXT5")
                    .Parameters("UFBOOLEAN1").Value = reader("UFBOOLEAN1")
                    .Parameters("UFBOOLEAN2").Value = reader("UFBOOLEAN2")
                    .Parameters("UFBOOLEAN3").Value = reader("UFBOOLEAN3")
                    .Parameters("UFBOOLEAN4").Value = reader("UFBOOLEAN4")
                    .Parameters("UFBOOLEAN5").Value = reader("UFBOOLEAN5")
                    reader.Close()
                    ' As for the position and device, the function history insert runs only after
                    ' its reader has been closed.
                    .ExecuteNonQuery()
                End With

                ' copy the current procedure code to the history procedure code.
                If jointInfo.PosFuncCode <> 0 Then
                    ' Each level present is updated separately, with only its own FUNCCODE set.
                    Helpers.ClearParameters(cmdUpdateCurFunc.Parameters)

                    With cmdUpdateCurFunc
                        .Connection = connection
                        .Transaction = transaction
                        ' cmdUpdateCurFunc receives only FUNCCODE; what it changes on the current
                        ' function row is set by its command text. The position level goes first.
                        .Parameters("FUNCCODE").Value = jointInfo.PosFuncCode
                        .ExecuteNonQuery()
                    End With
                End If
                ' The device-level update runs whether or not the position-level one ran. With
                ' both codes set, the same command is executed twice, once for each code.
                If jointInfo.DevFuncCode <> 0 Then
                    ' The parameters are cleared again so that nothing from the position-level run
                    ' is left on the command.
                    Helpers.ClearParameters(cmdUpdateCurFunc.Parameters)

                    With cmdUpdateCurFunc
                        .Connection = connection
                        .Transaction = transaction
                        .Parameters("FUNCCODE").Value = jointInfo.DevFuncCode
                        .ExecuteNonQuery()
                    End With
                End If
                ' Function document links follow the same position-first choice as the lookups.
                If jointInfo.PosFuncCode <> 0 Then
                    Me.SaveDocumentLinksToHistory(jointInfo.PosFuncCode, ParentTypes.FUNC, eventInfo.EventCode, connection, transaction)
                Else
                    ' Example: with PosFuncCode 0, the device function's documents are copied.
                    ' With a nonzero PosFuncCode, only the position function's documents are
                    ' copied, even when a device function code exists as well.
                    Me.SaveDocumentLinksToHistory(jointInfo.DevFuncCode, ParentTypes.FUNC, eventInfo.EventCode, connection, transaction)
                End If

                '----------------------------------
                ' set data in history Scale Function
                '----------------------------------
                ' get original data
                Helpers.ClearParameters(cmdSelectOrigScaleFunc.Parameters)


                With cmdSelectOrigScaleFunc
                    .Connection = connection
                    .Transaction = transaction
                    If jointInfo.PosFuncCode <> 0 Then
                        ' The scale lookup uses the same function code as the function history
                        ' above.
                        .Parameters("FUNCCODE").Value = jointInfo.PosFuncCode
                    Else
                        .Parameters("FUNCCODE").Value = jointInfo.DevFuncCode
                    End If

                    ' Unlike the earlier selects, Read is not called inside this With. The test in
                    ' the insert block below decides whether a scale row exists, so a function
                    ' without one is accepted.
                    reader = .ExecuteReader(CommandBehavior.SingleRow)
                End With
                ' insert in history table
                'parameters
                Helpers.ClearParameters(cmdInsertScaleFuncHistory.Parameters)

                With cmdInsertScaleFuncHistory
                    ' A function without a scale row writes no scale history. The reader is closed
                    ' on both paths.
                    If reader.Read Then
                        ' Connection and transaction are bound only when a scale row exists,
                        ' because the command is executed only then.
                        .Connection = connection
                        .Transaction = transaction
                        .Parameters("EVENTCODE").Value = eventInfo.EventCode
                        ' The four verification divisions, the four actual divisions and the four
                        ' range-zero values are copied as stored, followed by SCALEDIVISION.
                        .Parameters("VERIFICATIONSCALEDIVISION1").Value = reader("VERIFICATIONSCALEDIVISION1")
                        .Parameters("VERIFICATIONSCALEDIVISION2").Value = reader("VERIFICATIONSCALEDIVISION2")
                        .Parameters("VERIFICATIONSCALEDIVISION3").Value = reader("VERIFICATIONSCALEDIVISION3")
                        .Parameters("VERIFICATIONSCALEDIVISION4").Value = reader("VERIFICATIONSCALEDIVISION4")
                        .Parameters("ACTUALSCALEDIVISION1").Value = reader("ACTUALSCALEDIVISION1")
                        .Parameters("ACTUALSCALEDIVISION2").Value = reader("ACTUALSCALEDIVISION2")
                        .Parameters("ACTUALSCALEDIVISION3").Value = reader("ACTUALSCALEDIVISION3")
                        .Parameters("ACTUALSCALEDIVISION4").Value = reader("ACTUALSCALEDIVISION4")
                        .Parameters("SCALEDIVISION1RANGE0").Value = reader("SCALEDIVISION1RANGE0")
                        .Parameters("SCALEDIVISION2RANGE0").Value = reader("SCALEDIVISION2RANGE0")
                        .Parameters("SCALEDIVISION3RANGE0").Value = reader("SCALEDIVISION3RANGE0")
                        .Parameters("SCALEDIVISION4RANGE0").Value = reader("SCALEDIVISION4RANGE0")
                        .Parameters("SCALEDIVISION").Value = reader("SCALEDIVISION")
                        reader.Close()
                        .ExecuteNonQuery()
                    Else
                        ' Without a scale row, the reader is closed here and no scale history row
                        ' is written. The entity step that follows does not depend on this one.
                        reader.Close()
                    End If
                End With

                '--------------------------------
                'set data in history Entity
                '--------------------------------
                ' get original data for Repairer
                Helpers.ClearParameters(cmdSelectOrigEntity.Parameters)

                ' One command serves three roles: repairer, other organization and work requester.
                ' Only ENTITYROLECODE changes between the queries, so the FUNCCODE set here
                ' applies to all three.
                With cmdSelectOrigEntity
                    .Connection = connection
                    .Transaction = transaction
                    If jointInfo.PosFuncCode <> 0 Then
                        ' The entity queries use the same position-first function code as the
                        ' function and scale steps.
                        .Parameters("FUNCCODE").Value = jointInfo.PosFuncCode
                    Else
                        .Parameters("FUNCCODE").Value = jointInfo.DevFuncCode
                    End If

                    ' Repairer is queried first. Each ExecuteReader call replaces the reader
                    ' variable, so the reader opened here has to be finished before the next role
                    ' is queried on the same connection.
                    .Parameters("ENTITYROLECODE").Value = EntityRoles.Repairer
                    reader = .ExecuteReader(CommandBehavior.SingleRow)
                    ' A role with no row writes no entity history for that role.
                    If reader.Read Then
                        ' The connection and transaction are cast to their OleDb types here, so
                        ' this path needs OleDb objects. Any other IDbConnection implementation
                        ' makes the cast throw as soon as a row is found.
                        Me.InsertIntoEntityHistory(reader, _
                                                   eventInfo.EventCode, _
                                                   CType(connection, OleDbConnection), _
                                                   CType(transaction, OleDbTransaction))
                    Else
                        reader.Close()
                    End If
                    ' get original data for other organizations
                    .Parameters("ENTITYROLECODE").Value = EntityRoles.OtherOrganization
                    ' Only ENTITYROLECODE was changed before this second query, so the FUNCCODE
                    ' set above stays on the command.
                    reader = .ExecuteReader(CommandBehavior.SingleRow)
                    If reader.Read Then
                        Me.InsertIntoEntityHistory(reader, _
                                                   eventInfo.EventCode, _
                                                   CType(connection, OleDbConnection), _
                                                   CType(transaction, OleDbTransaction))
                    Else
                        If reader IsNot Nothing Then
                            reader.Close()
                        End If
                    End If
                    ' get original data for Work Requester
                    .Parameters("ENTITYROLECODE").Value = EntityRoles.WorkRequester
                    ' The work requester's reader is left open through the If, so
                    ' InsertIntoEntityHistory can read the found row before the Close that follows
                    ' it.
                    reader = .ExecuteReader(CommandBehavior.SingleRow)
                    If reader.Read Then
                        Me.InsertIntoEntityHistory(reader, _
                                                   eventInfo.EventCode, _
                                                   CType(connection, OleDbConnection), _
                                                   CType(transaction, OleDbTransaction))
                    End If
                    ' This closes the reader from the work requester query, whether or not a row
                    ' was found.
                    If reader IsNot Nothing Then
                        reader.Close()
                    End If
                End With

                '------------------------------
                ' Set data in history Procedure
                '-----------------------------
                Dim isCalProcAvailable As Boolean = False
                'parameters
                Helpers.ClearParameters(cmdSelectOrigCalProc.Parameters)

                With cmdSelectOrigCalProc
                    .Connection = connection
                    .Transaction = transaction
                    If jointInfo.PosFuncCode <> 0 Then
                        ' The procedure is looked up by the same position-first function code as
                        ' every other step.
                        .Parameters("FUNCCODE").Value = jointInfo.PosFuncCode
                    Else
                        .Parameters("FUNCCODE").Value = jointInfo.DevFuncCode
                    End If

                    ' With SingleRow only the first row returned is used. If the query matched
                    ' several procedures, the others are ignored.
                    reader = .ExecuteReader(CommandBehavior.SingleRow)
                    ' isCalProcAvailable records whether the assigned procedure exists. When it
                    ' does, the reader stays open with that row current for the copy below.
                    isCalProcAvailable = reader.Read

                End With
                ' If no procedure was identified for the channel, NA is
                ' looked for in the database.
                If Not isCalProcAvailable Then
                    ' get the original record
                    reader.Close()
                    ' The reader for the assigned procedure is closed before the NA lookup uses
                    ' the connection. When found, the NA row becomes the current row of the new
                    ' reader.
                    Helpers.ClearParameters(cmdSelectOrigCalProcNA.Parameters)
                    With cmdSelectOrigCalProcNA
                        .Connection = connection
                        .Transaction = transaction
                        If jointInfo.PosFuncCode <> 0 Then
                            ' The NA lookup is keyed by the same function code as the lookup for
                            ' the assigned procedure.
                            .Parameters("FUNCCODE").Value = jointInfo.PosFuncCode
                        Else
                            .Parameters("FUNCCODE").Value = jointInfo.DevFuncCode
                        End If

                        reader = .ExecuteReader(CommandBehavior.SingleRow)
                        ' If the NA row is also missing, isCalProcAvailable stays False and the
                        ' procedure insert block below throws.
                        isCalProcAvailable = reader.Read
                    End With
                End If
                ' get the list of recommended calibrators
                Dim calibratorsCsv = Me._dbIOCalibrator.GetAllRecommendedCalibratorsAsString(eventResult.CalnProcedure.DbCode, connection, transaction)
                ' On Oracle the list is cut to its first 1000 characters before it is stored.
                ' Example: a 1200-character list keeps characters 1 to 1000.
                If (ValleRo.Helpers.IsOracle And calibratorsCsv.Length > 1000) Then
                    ' The calibrator text was looked up by eventResult.CalnProcedure.DbCode, the
                    ' procedure held in memory, and not by the code of the procedure row copied
                    ' below. The two can differ when the NA row is the one that was found.
                    calibratorsCsv = Left(calibratorsCsv, 1000)
                End If
                ' procCode is left unset only when no procedure is found, and that case throws
                ' before procCode is used. Calpoints, checklist groups and document links
                ' therefore always use the procedure that was copied, which may be the NA
                ' procedure.
                Dim procCode As Integer
                ' insert the data in history table
                Dim initCalDate As Date
                ' parameters
                Helpers.ClearParameters(cmdInsertCalProcHistory.Parameters)

                With cmdInsertCalProcHistory
                    ' All values come from whichever procedure row was found, the assigned one or
                    ' NA.
                    If isCalProcAvailable Then
                        ' Connection and transaction are bound only when a procedure row exists,
                        ' because otherwise this block throws before anything is executed.
                        .Connection = connection
                        .Transaction = transaction
                        ' procCode is the database code of the copied procedure. It keys the
                        ' calpoints, checklist groups and procedure document links below.
                        procCode = reader("CODE")
                        .Parameters("EVENTCODE").Value = eventInfo.EventCode
                        ' The name, activity flag, classification, quality, loop supply and
                        ' environment are copied as stored.
                        .Parameters("NAME").Value = reader("NAME")
                        .Parameters("ISACTIVE").Value = reader("ISACTIVE")
                        .Parameters("CLASSIFICATION").Value = reader("CLASSIFICATION")
                        .Parameters("QUALITY").Value = reader("QUALITY")
                        .Parameters("LOOPSUPPLYCODE").Value = reader("LOOPSUPPLYCODE")
                        .Parameters("ENVIRONMENT").Value = reader("ENVIRONMENT")
                        .Parameters("ACCURATIO").Value = reader("ACCURATIO")
                        .Parameters("DRIFTMARG").Value = reader("DRIFTMARG")

                        ' The three mode codes are copied from the stored row. The StartDateMode
                        ' of the interval in memory is what decides LastCalnDate below.
                        .Parameters("DUEDATEMODECODE").Value = reader("DUEDATEMODECODE")
                        .Parameters("STARTDATEMODECODE").Value = reader("STARTDATEMODECODE")
                        .Parameters("INTERVALMODECODE").Value = reader("INTERVALMODECODE")

                        .Parameters("CERTIFICATECODE").Value = reader("CERTIFICATECODE")
                        .Parameters("EXCEPTIONREPORTCODE").Value = reader("EXCEPTIONREPORTCODE")
                        ' The reject, adjust and exception thresholds are copied exactly as
                        ' stored. Nothing here recalculates them.
                        .Parameters("REJECTIFBASEERROR").Value = reader("REJECTIFBASEERROR")
                        .Parameters("REJECTIFRELATIVEERROR").Value = reader("REJECTIFRELATIVEERROR")
                        .Parameters("ADJUSTIFERROR").Value = reader("ADJUSTIFERROR")
                        .Parameters("DONTADJUSTIFERROR").Value = reader("DONTADJUSTIFERROR")
                        .Parameters("ADJUSTTOERROR").Value = reader("ADJUSTTOERROR")
                        .Parameters("EXCEPTIONTRIGGERERROR").Value = reader("EXCEPTIONTRIGGERERROR")
                        .Parameters("ERRORTYPECODE").Value = reader("ERRORTYPECODE")
                        .Parameters("SUPERPOSMETHODCODE").Value = reader("SUPERPOSMETHODCODE")
                        .Parameters("SWSETERRDIRCODE").Value = reader("SWSETERRDIRCODE")
                        .Parameters("SWRESETERRDIRCODE").Value = reader("SWRESETERRDIRCODE")
                        .Parameters("SWRESETERRMULTIP").Value = reader("SWRESETERRMULTIP")
                        ' A null initial calibration date is filled with the date part of the
                        ' event time, and a stored one is kept. initCalDate carries the chosen
                        ' value to the current procedure updates further down.
                        If reader("INITCALDATE") Is DBNull.Value Then
                            ' IC-31598 set the initial calibration date to the calibration event date if the initial calibration date is not set
                            .Parameters("INITCALDATE").Value = CDate(eventResult.Time.ToShortDateString)
                            ' initCalDate is a Date, so the short date string converts back to
                            ' midnight of the event day.
                            initCalDate = eventResult.Time.ToShortDateString
                        Else
                            ' if the initial calibration date is already set, do not change it, but get the current value
                            .Parameters("INITCALDATE").Value = reader("INITCALDATE")
                            ' CDate is not applied here, so a stored value keeps its time of day
                            ' in initCalDate. The position and device updates later cut it with
                            ' ToShortDateString.
                            initCalDate = reader("INITCALDATE")
                        End If
                        ' Without an interval object, StartDate and LastCalnDate are left alone,
                        ' and NEXTDUEDATE and the position-level due date are stored as null
                        ' below.
                        If eventResult.CalnProcedure.CalnIntrvl IsNot Nothing Then
                            ' StartDate and LastCalnDate are set on the interval before its
                            ' DueDate is read below, both for NEXTDUEDATE and for the current due
                            ' dates. Those reads therefore see this event's values, so these
                            ' assignments must stay ahead of them.
                            eventResult.CalnProcedure.CalnIntrvl.StartDate = initCalDate

                            ' With a shifting start date, a due date that is set, and a
                            ' calibration done before that due date, LastCalnDate is moved forward
                            ' from the event time by dueForCalibrationInterval. In every other
                            ' case it is the event time itself.
                            If eventResult.CalnProcedure.CalnIntrvl.StartDateMode = StartDateModes.LastCaln Then
                                ' Example: with a start date mode of LastCaln, an event on the 1st
                                ' and a due date on the 10th take the shifted branch. An event on
                                ' the 12th falls to the Else and uses the event time.
                                If eventResult.CalnProcedure IsNot Nothing AndAlso _
                                eventResult.CalnProcedure.DueDate.Equals(Nothing) = False AndAlso _
                                eventResult.Time < eventResult.CalnProcedure.DueDate Then
                                    ' Unit code -53 adds years, -52 adds months, -51 adds weeks as
                                    ' seven days each, and -50 adds days. Any other unit code
                                    ' leaves LastCalnDate unchanged. Example: an interval of 2
                                    ' with unit -52 sets LastCalnDate to two months after the
                                    ' event time.
                                    Select Case dueForCalibrationInterval.UnitCode
                                        Case Units.YEAR
                                            ' CInt rounds the reading to the nearest integer with
                                            ' ties going to even, so 1.5 and 2.5 both become 2.
                                            eventResult.CalnProcedure.CalnIntrvl.LastCalnDate = eventResult.Time.AddYears(CInt(dueForCalibrationInterval.Value.Reading))
                                        Case Units.MONTH
                                            ' AddMonths keeps the day of the month where that day
                                            ' exists and otherwise moves to the last day of the
                                            ' target month. Example: 31 January plus one month
                                            ' gives the last day of February.
                                            eventResult.CalnProcedure.CalnIntrvl.LastCalnDate = eventResult.Time.AddMonths(CInt(dueForCalibrationInterval.Value.Reading))
                                        Case Units.WEEK
                                            ' Example: a reading of 3 in weeks adds 21 days to the
                                            ' event time.
                                            eventResult.CalnProcedure.CalnIntrvl.LastCalnDate = eventResult.Time.AddDays(7 * CInt(dueForCalibrationInterval.Value.Reading))
                                        Case Units.DAY
                                            eventResult.CalnProcedure.CalnIntrvl.LastCalnDate = eventResult.Time.AddDays(CInt(dueForCalibrationInterval.Value.Reading))
                                    End Select
                                Else
                                    ' The Else sets LastCalnDate to the event time even if the
                                    ' interval held a different date before this call.
                                    eventResult.CalnProcedure.CalnIntrvl.LastCalnDate = eventResult.Time
                                End If
                            Else
                                ' Any start date mode other than LastCaln also sets LastCalnDate
                                ' to the event time, with no shift.
                                eventResult.CalnProcedure.CalnIntrvl.LastCalnDate = eventResult.Time
                            End If
                        End If

                        ' DUEDATE, INTERVAL and INTERVALUNITCODE keep the values the procedure had
                        ' before this event. The newly computed due date goes to NEXTDUEDATE.
                        .Parameters("DUEDATE").Value = reader("DUEDATE")
                        ' INTERVAL and INTERVALUNITCODE record the stored interval.
                        ' dueForCalibrationInterval is not stored anywhere by this method; it only
                        ' feeds the LastCalnDate shift above.
                        .Parameters("INTERVAL").Value = reader("INTERVAL")
                        .Parameters("INTERVALUNITCODE").Value = reader("INTERVALUNITCODE")
                        ' No interval, or a CalnIntrvlNone, stores no next due date. A
                        ' CalnIntrvlEmpty stores one only when HasDueTime is true. Any other
                        ' interval type always stores its DueDate.
                        If eventResult.CalnProcedure.CalnIntrvl IsNot Nothing AndAlso Not TypeOf (eventResult.CalnProcedure.CalnIntrvl) Is CalnIntrvlNone Then
                            If TypeOf (eventResult.CalnProcedure.CalnIntrvl) Is CalnIntrvlEmpty Then
                                ' HasDueTime is checked only for the empty interval type. Every
                                ' other interval type stores DueDate without such a test.
                                If CType(eventResult.CalnProcedure.CalnIntrvl, CalnIntrvlEmpty).HasDueTime() = True Then
                                    .Parameters("NEXTDUEDATE").Value = eventResult.CalnProcedure.CalnIntrvl.DueDate
                                Else
                                    ' An empty interval without a due time stores null, even
                                    ' though it is not a CalnIntrvlNone.
                                    .Parameters("NEXTDUEDATE").Value = DBNull.Value
                                End If
                            Else
                                .Parameters("NEXTDUEDATE").Value = eventResult.CalnProcedure.CalnIntrvl.DueDate
                            End If
                        Else
                            .Parameters("NEXTDUEDATE").Value = DBNull.Value
                        End If
                        ' From here on the remaining procedure columns are copied one to one from
                        ' the stored row. The exceptions are SCAMINIMUMWEIGHTKVALUE and
                        ' RECOMMENDEDCALIBRATORS.
                        .Parameters("WORKTIMENEEDED").Value = reader("WORKTIMENEEDED")
                        .Parameters("FIELDCAL").Value = reader("FIELDCAL")
                        .Parameters("ACCEPTANCECODE").Value = reader("ACCEPTANCECODE")
                        .Parameters("ADVANCEMENTCODE").Value = reader("ADVANCEMENTCODE")
                        .Parameters("SCALABILITYCODE").Value = reader("SCALABILITYCODE")
                        .Parameters("POINTSCALECODE").Value = reader("POINTSCALECODE")
                        .Parameters("CALPOINTDELAY").Value = reader("CALPOINTDELAY")
                        .Parameters("DELAYUNITCODE").Value = reader("DELAYUNITCODE")
                        ' ASFOUNDCNT and ASLEFTCNT are the counts stored on the procedure. This
                        ' method does not compare them with the number of repeats in the event.
                        .Parameters("OUTPUTPOINTS").Value = reader("OUTPUTPOINTS")
                        .Parameters("ASFOUNDCNT").Value = reader("ASFOUNDCNT")
                        .Parameters("ASLEFTCNT").Value = reader("ASLEFTCNT")
                        .Parameters("SWREPEATCOUNT").Value = reader("SWREPEATCOUNT")
                        .Parameters("SWAUTOTESTING").Value = reader("SWAUTOTESTING")
                        .Parameters("SWTRAVELTIME").Value = reader("SWTRAVELTIME")
                        .Parameters("SWTRAVELTIMEUNITCODE").Value = reader("SWTRAVELTIMEUNITCODE")
                        ' The switch prescan and travel settings are copied together with their
                        ' unit codes, so each value keeps the unit it was stored with.
                        .Parameters("SWPRESCANNING").Value = reader("SWPRESCANNING")
                        .Parameters("SWPRESCANPOINTDELAY").Value = reader("SWPRESCANPOINTDELAY")
                        .Parameters("SWPRESCANPOINTDELAYUNITCODE").Value = reader("SWPRESCANPOINTDELAYUNITCODE")
                        .Parameters("SWSCANLOLIM").Value = reader("SWSCANLOLIM")
                        .Parameters("SWSCANHILIM").Value = reader("SWSCANHILIM")
                        ' The assignment, strategy and work order columns are copied as stored.
                        .Parameters("ASSIGNEDTOCODE").Value = reader("ASSIGNEDTOCODE")
                        .Parameters("CALIBRATIONSTRATEGY").Value = reader("CALIBRATIONSTRATEGY")
                        .Parameters("WORKORDERNUMBER").Value = reader("WORKORDERNUMBER")
                        .Parameters("WORKORDERSTARTDATE").Value = reader("WORKORDERSTARTDATE")
                        .Parameters("WORKORDERENDDATE").Value = reader("WORKORDERENDDATE")
                        .Parameters("ERRORRESOLUTION").Value = reader("ERRORRESOLUTION")
                        ' The three user header and column pairs are copied in order, each header
                        ' before its column.
                        .Parameters("USER1HEADER").Value = reader("USER1HEADER")
                        .Parameters("USER1COLUMN").Value = reader("USER1COLUMN")
                        .Parameters("USER2HEADER").Value = reader("USER2HEADER")
                        .Parameters("USER2COLUMN").Value = reader("USER2COLUMN")
                        .Parameters("USER3HEADER").Value = reader("USER3HEADER")
                        .Parameters("USER3COLUMN").Value = reader("USER3COLUMN")

                        ' The procedure's five text and five boolean user fields are copied the
                        ' same way as those of the position, device and function.
                        .Parameters("UFTEXT1").Value = reader("UFTEXT1")
                        .Parameters("UFTEXT2").Value = reader("UFTEXT2")
                        .Parameters("UFTEXT3").Value = reader("UFTEXT3")
                        .Parameters("UFTEXT4").Value = reader("UFTEXT4")
                        .Parameters("UFTEXT5").Value = reader("UFTEXT5")
                        .Parameters("UFBOOLEAN1").Value = reader("UFBOOLEAN1")
                        .Parameters("UFBOOLEAN2").Value = reader("UFBOOLEAN2")
                        .Parameters("UFBOOLEAN3").Value = reader("UFBOOLEAN3")
                        .Parameters("UFBOOLEAN4").Value = reader("UFBOOLEAN4")
                        .Parameters("UFBOOLEAN5").Value = reader("UFBOOLEAN5")

                        ' Ten reject limits, ten error ranges and ten resolutions follow. Each set
                        ' is copied as stored, in the same index order.
                        .Parameters("SCALEREJECTIFERROR1").Value = reader("SCALEREJECTIFERROR1")
                        .Parameters("SCALEREJECTIFERROR2").Value = reader("SCALEREJECTIFERROR2")
                        .Parameters("SCALEREJECTIFERROR3").Value = reader("SCALEREJECTIFERROR3")
                        .Parameters("SCALEREJECTIFERROR4").Value = reader("SCALEREJECTIFERROR4")
                        .Parameters("SCALEREJECTIFERROR5").Value = reader("SCALEREJECTIFERROR5")
                        .Parameters("SCALEREJECTIFERROR6").Value = reader("SCALEREJECTIFERROR6")
                        .Parameters("SCALEREJECTIFERROR7").Value = reader("SCALEREJECTIFERROR7")
                        .Parameters("SCALEREJECTIFERROR8").Value = reader("SCALEREJECTIFERROR8")
                        .Parameters("SCALEREJECTIFERROR9").Value = reader("SCALEREJECTIFERROR9")
                        .Parameters("SCALEREJECTIFERROR10").Value = reader("SCALEREJECTIFERROR10")

                        .Parameters("SCALEERRORRANGE1").Value = reader("SCALEERRORRANGE1")
                        .Parameters("SCALEERRORRANGE2").Value = reader("SCALEERRORRANGE2")
                        .Parameters("SCALEERRORRANGE3").Value = reader("SCALEERRORRANGE3")
                        .Parameters("SCALEERRORRANGE4").Value = reader("SCALEERRORRANGE4")
                        .Parameters("SCALEERRORRANGE5").Value = reader("SCALEERRORRANGE5")
                        .Parameters("SCALEERRORRANGE6").Value = reader("SCALEERRORRANGE6")
                        .Parameters("SCALEERRORRANGE7").Value = reader("SCALEERRORRANGE7")
                        .Parameters("SCALEERRORRANGE8").Value = reader("SCALEERRORRANGE8")
                        .Parameters("SCALEERRORRANGE9").Value = reader("SCALEERRORRANGE9")
                        .Parameters("SCALEERRORRANGE10").Value = reader("SCALEERRORRANGE10")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION").Value = reader("SCALEREJECTIFERRORRESOLUTION")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION2").Value = reader("SCALEREJECTIFERRORRESOLUTION2")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION3").Value = reader("SCALEREJECTIFERRORRESOLUTION3")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION4").Value = reader("SCALEREJECTIFERRORRESOLUTION4")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION5").Value = reader("SCALEREJECTIFERRORRESOLUTION5")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION6").Value = reader("SCALEREJECTIFERRORRESOLUTION6")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION7").Value = reader("SCALEREJECTIFERRORRESOLUTION7")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION8").Value = reader("SCALEREJECTIFERRORRESOLUTION8")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION9").Value = reader("SCALEREJECTIFERRORRESOLUTION9")
                        .Parameters("SCALEREJECTIFERRORRESOLUTION10").Value = reader("SCALEREJECTIFERRORRESOLUTION10")

                        ' The service error, accuracy class, mass and uncertainty codes are copied
                        ' as stored, whether or not the function is a scale.
                        .Parameters("SCALESERVICEERROR").Value = reader("SCALESERVICEERROR")
                        .Parameters("SCALEACCURACYCLASSCODE").Value = reader("SCALEACCURACYCLASSCODE")
                        .Parameters("SCALEMASSCODE").Value = reader("SCALEMASSCODE")
                        .Parameters("ECCENTRICITYUNCERTAINTYCODE").Value = reader("ECCENTRICITYUNCERTAINTYCODE")
                        .Parameters("UNCERTATNOLOADPOINTCODE").Value = reader("UNCERTATNOLOADPOINTCODE")
                        .Parameters("NOLOADRESOLUNCERTCODE").Value = reader("NOLOADRESOLUNCERTCODE")
                        .Parameters("HYSTERESISUNCERTAINTYINCLUDED").Value = reader("HYSTERESISUNCERTAINTYINCLUDED")
                        .Parameters("SCAREPEATABILITYSTDDEVLIMIT").Value = reader("SCAREPEATABILITYSTDDEVLIMIT")
                        .Parameters("SCAMINIMUMWEIGHTUNCERTLIMIT").Value = reader("SCAMINIMUMWEIGHTUNCERTLIMIT")
                        .Parameters("SCAMINWEIGHTUNCERTLIMITRESOL").Value = reader("SCAMINWEIGHTUNCERTLIMITRESOL")
                        ' The procedure's before, adjust and after notes are copied here. Each
                        ' repeat's own note goes to CALNOTE on its result row.
                        .Parameters("BEFORENOTE").Value = reader("BEFORENOTE")
                        .Parameters("ADJUSTNOTE").Value = reader("ADJUSTNOTE")
                        .Parameters("AFTERNOTE").Value = reader("AFTERNOTE")
                        ' A stored k value is copied as it is. Without one, a scale gets 2 for a
                        ' USP41 repeatability procedure and 3 otherwise, and other functions store
                        ' null. The cast to CalnProcedureScale requires a scale procedure whenever
                        ' IsScale is true.
                        If reader("SCAMINIMUMWEIGHTKVALUE") IsNot DBNull.Value Then
                            .Parameters("SCAMINIMUMWEIGHTKVALUE").Value = reader("SCAMINIMUMWEIGHTKVALUE")
                        ElseIf eventResult.InstruFunction.IsScale Then
                            If CType(eventResult.CalnProcedure, CalnProcedureScale).USP41RepeatabilityTest Then
                                .Parameters("SCAMINIMUMWEIGHTKVALUE").Value = 2
                            Else
                                .Parameters("SCAMINIMUMWEIGHTKVALUE").Value = 3
                            End If
                        Else
                            ' A function that is not a scale and has no stored k value stores
                            ' null. Only scales ever receive the default of 2 or 3.
                            .Parameters("SCAMINIMUMWEIGHTKVALUE").Value = DBNull.Value
                        End If

                        .Parameters("SWFINALRAMPDELAY").Value = reader("SWFINALRAMPDELAY")
                        .Parameters("SWFINALRAMPDELAYUNITCODE").Value = reader("SWFINALRAMPDELAYUNITCODE")

                        ' This is the calibrator text built above, possibly cut on Oracle.
                        .Parameters("RECOMMENDEDCALIBRATORS").Value = calibratorsCsv
                        ' REQUIRESTABLEOUTPUT through REQUIRERESULTNOTE are the last stored
                        ' columns. Every column has to be read here, before the reader is closed
                        ' after this With.
                        .Parameters("REQUIRESTABLEOUTPUT").Value = reader("REQUIRESTABLEOUTPUT")
                        .Parameters("INPUTLOOPSUPPLYCODE").Value = reader("INPUTLOOPSUPPLYCODE")
                        .Parameters("REFERENCESIDECODE").Value = reader("REFERENCESIDECODE")
                        .Parameters("USP41REPEATABILITY").Value = reader("USP41REPEATABILITY")
                        .Parameters("SCAREPACCURACYLIMIT").Value = reader("SCAREPACCURACYLIMIT")
                        .Parameters("SCAREPACCURACYLIMITRESOL").Value = reader("SCAREPACCURACYLIMITRESOL")
                        .Parameters("SCASTDREPLACEMENTFACTOR").Value = reader("SCASTDREPLACEMENTFACTOR")
                        .Parameters("SCASTDREPLACEMENTFACTORRESOL").Value = reader("SCASTDREPLACEMENTFACTORRESOL")
                        .Parameters("REJECTIFCALIBRATOROVERDUE").Value = reader("REJECTIFCALIBRATOROVERDUE")
                        .Parameters("CHECKLISTDESCRIPTION").Value = reader("CHECKLISTDESCRIPTION")
                        .Parameters("REQUIRERESULTNOTE").Value = reader("REQUIRERESULTNOTE")
                    Else
                        ' Error: no procedure assigned to channel and no procedure NA in database.
                        reader.Close()
                        ' This is reached only when neither the assigned procedure nor the NA
                        ' procedure exists. The exception passes through the Catch below, which
                        ' closes any open reader and rethrows. This method never commits, so
                        ' everything already written stays in the caller's transaction.
                        Throw New Exception(LangMan.GetDialogText("ProcedureNotFound", "Procedure not found in database!"))
                    End If

                End With
                ' The procedure history insert is executed only after this point, once all its
                ' values have been copied out of the reader and the reader is closed. The reader
                ' may already be closed when the NA path was taken or the error path threw.
                If Not (reader.IsClosed) Then reader.Close()

                ' isCalProcAvailable is always True when this line is reached, because the False
                ' case threw above.
                If isCalProcAvailable Then



                    ' The insert runs outside the With block, once the reader is closed.
                    cmdInsertCalProcHistory.ExecuteNonQuery()
                End If

                ' When both codes are set, both levels are updated: the position level first, then
                ' the device level. initCalDate can be replaced during the device update, after
                ' the position level has already been written with the earlier value.
                If jointInfo.PosFuncCode <> 0 Then
                    ' The parameters are cleared before the position-level update so that no value
                    ' from an earlier call stays on the command.
                    Helpers.ClearParameters(cmdUpdateCurProc.Parameters)

                    With cmdUpdateCurProc
                        .Connection = connection
                        .Transaction = transaction
                        .Parameters("FUNCCODE").Value = jointInfo.PosFuncCode
                        ' A missing interval stores a null due date on the position level.
                        If eventResult.CalnProcedure.CalnIntrvl Is Nothing Then
                            .Parameters("DUEDATE").Value = DBNull.Value
                        Else
                            If TypeOf (eventResult.CalnProcedure.CalnIntrvl) Is CalnIntrvlEmpty Then
                                If CType(eventResult.CalnProcedure.CalnIntrvl, CalnIntrvlEmpty).HasDueTime = True Then
                                    ' The empty interval's DueDate is stored with its time of day.
                                    ' Only the last Else cuts the due date to its date part.
                                    .Parameters("DUEDATE").Value = CType(eventResult.CalnProcedure.CalnIntrvl, CalnIntrvlEmpty).DueDate
                                Else
                                    .Parameters("DUEDATE").Value = DBNull.Value
                                End If
                            ElseIf TypeOf (eventResult.CalnProcedure.CalnIntrvl) Is CalnIntrvlNone Then
                                ' A CalnIntrvlNone stores a null due date, the same as a missing
                                ' interval.
                                .Parameters("DUEDATE").Value = DBNull.Value
                            Else
                                ' Only the date part of the computed due date is stored on the
                                ' position level.
                                .Parameters("DUEDATE").Value = CDate(eventResult.CalnProcedure.CalnIntrvl.DueDate.ToShortDateString)
                            End If
                        End If

                        ' Only the date of initCalDate is stored, whichever source it came from.
                        .Parameters("INITCALDATE").Value = CDate(initCalDate.ToShortDateString)
                        .ExecuteNonQuery()
                    End With

                End If
                If jointInfo.DevFuncCode <> 0 Then
                    Helpers.ClearParameters(cmdUpdateCurProc.Parameters)

                    With cmdUpdateCurProc
                        .Connection = connection
                        .Transaction = transaction
                        ' The device-level DUEDATE is set only inside the test below. When the
                        ' interval is missing or is a CalnIntrvlNone, the parameter keeps whatever
                        ' Helpers.ClearParameters left in it.
                        .Parameters("FUNCCODE").Value = jointInfo.DevFuncCode
                        ' if the initial calibration date is not set, because the procedure on either level is NA,
                        ' the DB trigger will set it to the initial calibration date on position level. See IC-27137
                        If eventResult.CalnProcedure.CalnIntrvl IsNot Nothing AndAlso Not TypeOf (eventResult.CalnProcedure.CalnIntrvl) Is CalnIntrvlNone Then
                            If TypeOf (eventResult.CalnProcedure.CalnIntrvl) Is CalnIntrvlEmpty Then
                                If CType(eventResult.CalnProcedure.CalnIntrvl, CalnIntrvlEmpty).HasDueTime = True Then
                                    .Parameters("DUEDATE").Value = CType(eventResult.CalnProcedure.CalnIntrvl, CalnIntrvlEmpty).DueDate
                                Else
                                    .Parameters("DUEDATE").Value = DBNull.Value
                                End If
                            Else
                                ' The position level stores only the date of the due date, while
                                ' the device level stores DueDate with its time.
                                .Parameters("DUEDATE").Value = eventResult.CalnProcedure.CalnIntrvl.DueDate
                            End If
                        End If
                        ' set initial calibration date if it is not already set and if there was no procedure on the position level,
                        ' OR the current procedure code on the position level is initial calibration date is not set.
                        Helpers.ClearParameters(cmdDeviceInitCalDate.Parameters)
                        ' cmdDeviceInitCalDate is a separate command, run while cmdUpdateCurProc
                        ' is still being filled. No reader is open at this point, so both commands
                        ' can use the connection one after the other.
                        cmdDeviceInitCalDate.Connection = connection
                        cmdDeviceInitCalDate.Transaction = transaction
                        cmdDeviceInitCalDate.Parameters("FUNCCODE").Value = jointInfo.DevFuncCode
                        ' ExecuteScalar returns the first column of the first row. It returns
                        ' Nothing when there is no row and DBNull when that column is null; the
                        ' test below checks both.
                        Dim initCalDt = cmdDeviceInitCalDate.ExecuteScalar
                        If Not initCalDt Is Nothing AndAlso Not initCalDt Is DBNull.Value Then
                            ' A date found here replaces initCalDate, so the device row gets that
                            ' stored date. Otherwise it keeps the value from the procedure copy or
                            ' the event date.
                            initCalDate = initCalDt
                        End If
                        ' if the initial calibration date is not set, the DB trigger will set it to the initial calibration date on position level.
                        ' See IC-27137
                        .Parameters("INITCALDATE").Value = CDate(initCalDate.ToShortDateString)


                        .ExecuteNonQuery()
                    End With

                End If

                '------------------------
                'set data in history Calpoint
                '------------------------
                ' get original calpoint data
                Dim calpoints As ArrayList
                ' All calpoints are read into memory and the reader is closed before any insert,
                ' since both use the same connection.
                With Me.cmdSelectCalpoint
                    .Connection = connection
                    .Transaction = transaction
                    ' procCode is the code of the procedure row that was copied. That may be the
                    ' NA procedure, and in that case the NA calpoints are copied.
                    .Parameters("CALPROCCODE").Value = procCode
                    ' Every calpoint row of the procedure is read, zero or more.
                    reader = .ExecuteReader(CommandBehavior.SingleResult)
                    ' The list is filled completely before any insert starts, so the reader is
                    ' already closed while the inserts run.
                    calpoints = New ArrayList
                    While reader.Read
                        ' Each row becomes a calpoint holding ten values in a fixed order. The
                        ' insert below writes them back field by field.
                        calpoints.Add(New calpoint(reader("POINTVALUE"), reader("POINTRESOLUTION"), reader("ECALCULATE"), reader("MAXDEV"), reader("STABILITY"), reader("REMARK"), reader("USERVALUE1"), reader("USERVALUE2"), reader("USERVALUE3"), reader("REPEATTYPECODE")))
                    End While
                    reader.Close()
                End With
                ' parameters
                Helpers.ClearParameters(cmdInsertCalpointHistory.Parameters)

                ' The connection and transaction are bound once for all calpoint inserts. Only the
                ' values change from one pass to the next.
                With cmdInsertCalpointHistory
                    .Connection = connection
                    .Transaction = transaction
                    ' One history calpoint is written per stored calpoint. A procedure without
                    ' calpoints writes none.
                    For Each currentCalpoint As calpoint In calpoints
                        With cmdInsertCalpointHistory
                            ' All ten parameters are overwritten on every pass, so no value from
                            ' the previous calpoint can carry over.
                            .Parameters("EVENTCODE").Value = eventInfo.EventCode
                            .Parameters("POINTVALUE").Value = currentCalpoint._POINTVALUE
                            .Parameters("POINTRESOLUTION").Value = currentCalpoint._POINTRESOLUTION
                            .Parameters("ECALCULATE").Value = currentCalpoint._ECALCULATE
                            .Parameters("MAXDEV").Value = currentCalpoint._MAXDEV
                            .Parameters("STABILITY").Value = currentCalpoint._STABILITY
                            ' An empty remark is stored as null. A DBNull remark also ends up
                            ' null, because its ToString is empty.
                            If currentCalpoint._REMARK IsNot Nothing AndAlso currentCalpoint._REMARK.ToString.Length > 0 Then
                                .Parameters("REMARK").Value = currentCalpoint._REMARK
                            Else
                                .Parameters("REMARK").Value = DBNull.Value
                            End If
                            .Parameters("USERVALUE1").Value = currentCalpoint._USERVALUE1
                            .Parameters("USERVALUE2").Value = currentCalpoint._USERVALUE2
                            .Parameters("USERVALUE3").Value = currentCalpoint._USERVALUE3
                            .Parameters("REPEATTYPECODE").Value = currentCalpoint._REPEATTYPECODE
                        End With
                        cmdInsertCalpointHistory.ExecuteNonQuery()
                    Next

                End With

                '------------------------
                'set data in history CheckListGroups and Items
                '------------------------
                If eventResult.InstruFunction.IsCheckList Then

                    ' Only checklist functions copy groups and items, and they are read by
                    ' procCode.
                    Dim chkListGroups As List(Of CheckListGroup) = Me._dbIOCalProcedure.GetCheckListGroupByProcCode(procCode, connection, transaction)
                    ' The connection and transaction are bound once, before the group loop, as
                    ' they are for the code and item commands inside it.
                    cmdInsertCheckListGroupHistory.Connection = connection
                    cmdInsertCheckListGroupHistory.Transaction = transaction

                    ' An empty group list writes no group history and no item history.
                    For Each currentChkListGroup As CheckListGroup In chkListGroups

                        ' parameters
                        Helpers.ClearParameters(cmdInsertCheckListGroupHistory.Parameters)
                        With cmdInsertCheckListGroupHistory
                            ' Groups are written in the order GetCheckListGroupByProcCode returns
                            ' them, and each keeps its own Index as GROUPORDERINDEX.
                            .Parameters("EVENTCODE").Value = eventInfo.EventCode
                            .Parameters("GROUPORDERINDEX").Value = currentChkListGroup.Index
                            ' In VB, comparing a String with = treats Nothing and "" alike, so
                            ' both store null.
                            If currentChkListGroup.Name = Nothing Or currentChkListGroup.Name = "" Then
                                .Parameters("GROUPNAME").Value = DBNull.Value
                            Else
                                .Parameters("GROUPNAME").Value = currentChkListGroup.Name
                            End If
                        End With
                        ' The group insert runs before the group code is read below and before any
                        ' item of the group is written.
                        cmdInsertCheckListGroupHistory.ExecuteNonQuery()

                        cmdSelectLastCheckListGroupHistoryCode.Connection = connection
                        cmdSelectLastCheckListGroupHistoryCode.Transaction = transaction

                        ' The group history code is read right after its group insert, and the
                        ' items of that group are stored under it. The item inserts must stay
                        ' after this read and inside the same pass of the group loop.
                        Dim groupHistoryCode As Int32 = CInt(cmdSelectLastCheckListGroupHistoryCode.ExecuteScalar)

                        cmdInsertCheckListItemHistory.Connection = connection
                        cmdInsertCheckListItemHistory.Transaction = transaction

                        ' A group without items still gets its group history row.
                        For Each currentChkListItem As CheckListItem In currentChkListGroup.CheckListItems
                            ' parameters
                            Helpers.ClearParameters(cmdInsertCheckListItemHistory.Parameters)
                            With cmdInsertCheckListItemHistory
                                ' Every item of this group points at the groupHistoryCode read for
                                ' this group, not at the event code.
                                .Parameters("CHECKLISTGROUPHISTORYCODE").Value = groupHistoryCode
                                .Parameters("ITEMINDEX").Value = currentChkListItem.Index
                                ' The same rule applies to item ID and description: Nothing or ""
                                ' stores null.
                                If currentChkListItem.ID = Nothing Or currentChkListItem.ID = "" Then
                                    .Parameters("ID").Value = DBNull.Value
                                Else
                                    .Parameters("ID").Value = currentChkListItem.ID
                                End If

                                If currentChkListItem.Description = Nothing Or currentChkListItem.Description = "" Then
                                    .Parameters("DESCRIPTION").Value = DBNull.Value
                                Else
                                    .Parameters("DESCRIPTION").Value = currentChkListItem.Description
                                End If

                            End With
                            ' Each item is inserted within the same group pass that read its
                            ' groupHistoryCode.
                            cmdInsertCheckListItemHistory.ExecuteNonQuery()

                        Next
                    Next

                End If

                '------------------------
                ' Set data in history UserDefinedTransferCurvePoint
                '------------------------

                If eventResult.InstruFunction.Relationship IsNot Nothing AndAlso eventResult.InstruFunction.Relationship.TrFunType = TrFunTypes.RelnUsesCustomCurve Then
                    ' get original transfer curve data
                    With cmdGetTransferTable
                        ' Transfer curve points are copied only for a custom curve, from the
                        ' function chosen by the position-first rule.
                        .Connection = connection
                        .Transaction = transaction
                        ' The transfer points are read from the stored function, not from the
                        ' Relationship object in memory.
                        If jointInfo.PosFuncCode <> 0 Then
                            .Parameters("FUNCCODE").Value = jointInfo.PosFuncCode
                        Else
                            .Parameters("FUNCCODE").Value = jointInfo.DevFuncCode
                        End If
                        ' SingleResult returns every row of the first result set, so all points of
                        ' the curve are read.
                        reader = .ExecuteReader(CommandBehavior.SingleResult)
                    End With
                    Dim l_xmtrcalpoints As New ArrayList
                    ' Every point is read into memory, and the reader is closed before any insert
                    ' on the same connection.
                    While reader.Read
                        ' ResultPointXmtr is used here only to hold the values. Only the reading
                        ' and resolution of its input and output values are written back.
                        Dim l_xmtrcalpoint = New ResultPointXmtr()
                        l_xmtrcalpoint.InputVar = New Variable()
                        ' Each value is rebuilt with its stored resolution and the event's
                        ' RoundAwayFromZero setting. Reading and Resolution are then written back
                        ' from it.
                        l_xmtrcalpoint.InputVar.Value = New Value(CDbl(reader("INPUTVALUE")), CInt(reader("INPUTRESOLUTION")), eventResult.RoundAwayFromZero)
                        l_xmtrcalpoint.InputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero
                        l_xmtrcalpoint.OutputVar = New Variable()
                        l_xmtrcalpoint.OutputVar.Value = New Value(CDbl(reader("OUTPUTVALUE")), CInt(reader("OUTPUTRESOLUTION")), eventResult.RoundAwayFromZero)
                        l_xmtrcalpoint.OutputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero
                        l_xmtrcalpoints.Add(l_xmtrcalpoint)
                    End While
                    reader.Close()
                    ' parameters
                    If l_xmtrcalpoints.Count > 0 Then
                        ' The parameters are cleared once, and each pass overwrites all five.
                        Helpers.ClearParameters(cmdInsertUserDefinedTrFuncPointHistory.Parameters)

                        With cmdInsertUserDefinedTrFuncPointHistory
                            .Connection = connection
                            .Transaction = transaction
                            For Each l_xmtrcalpoint As ResultPointXmtr In l_xmtrcalpoints
                                With cmdInsertUserDefinedTrFuncPointHistory
                                    ' EVENTCODE ties each history curve point to this event. The
                                    ' stored curve points of the function itself are only read
                                    ' here.
                                    .Parameters("EVENTCODE").Value = eventInfo.EventCode
                                    .Parameters("INPUTVALUE").Value = l_xmtrcalpoint.InputVar.Value.Reading
                                    .Parameters("INPUTRESOLUTION").Value = l_xmtrcalpoint.InputVar.Value.Resolution
                                    .Parameters("OUTPUTVALUE").Value = l_xmtrcalpoint.OutputVar.Value.Reading
                                    .Parameters("OUTPUTRESOLUTION").Value = l_xmtrcalpoint.OutputVar.Value.Resolution
                                End With
                                ' The points are written in the order they were read.
                                cmdInsertUserDefinedTrFuncPointHistory.ExecuteNonQuery()
                            Next
                        End With
                    End If
                End If

                '-------------------------------
                Me.SaveDocumentLinksToHistory(procCode, ParentTypes.Calibration, eventInfo.EventCode, connection, transaction)

                '------------------------
                'Make all result rows "alive" before any result is inserted or updated that has the
                'event code that was created in this transaction. Otherwise, the data will not be
                'read correctly.
                '------------------------
                Dim cacheCommand As New CytaTor.TalbedexDbCommand("")

                ' The TalbedexDbCommand is created with an empty command text only so that
                ' removeAllCachedResultsRow can be called. This method never executes it.
                cacheCommand.removeAllCachedResultsRow()
                '------------------------
                'set data in table Result
                '------------------------
                ' insert command
                cmdInsertResult.Connection = connection
                ' The connection and transaction for the result insert are bound once, and every
                ' repeat reuses them.
                cmdInsertResult.Transaction = transaction
                ' parameters
                Helpers.ClearParameters(cmdInsertResult.Parameters)

                ' A repeat with no result points writes neither a result row nor points, but it
                ' keeps the RepeatNr given above. Stored repeat numbers can therefore have gaps.
                ' Example: three repeats numbered 1, 2 and 3 with repeat 2 empty leave rows 1 and
                ' 3 only.
                For I As Integer = 0 To eventResult.Repeats.Count() - 1
                    ' The point count is taken per repeat. A repeat with an empty list skips both
                    ' its result row and InsertResultPoints.
                    Dim l_point_count = eventResult.Repeats(I).ResultPoints.Count()
                    If l_point_count > 0 Then

                        For Each l_point As ResultPointBase In eventResult.Repeats(I).ResultPoints
                            ' Every point gets the event result before any result column is read
                            ' from the list.
                            l_point.SetEventResult(eventResult)
                        Next

                        ' ouser is declared inside the loop, so it starts as Nothing for every
                        ' repeat.
                        Dim ouser As Object = Nothing

                        ' result values
                        With Me.cmdInsertResult
                            ' The four technician columns are reset at the start of each repeat.
                            ' The lookups below only assign them when something is found or
                            ' supplied, so without this reset one repeat's technicians would carry
                            ' into the next.
                            .Parameters("MADEBY").Value = DBNull.Value
                            .Parameters("MADEBYUSERID").Value = DBNull.Value
                            .Parameters("MADEBY2").Value = DBNull.Value
                            .Parameters("MADEBYUSERID2").Value = DBNull.Value

                            ' Supplied technician text is looked up trimmed and upper-cased. If
                            ' found, MADEBY is the stored value and MADEBYUSERID is the trimmed
                            ' text. If not found, MADEBY is the trimmed text and MADEBYUSERID
                            ' stays null.
                            If (Not String.IsNullOrWhiteSpace(eventResult.Repeats.Item(I).Technician)) Then

                                ' cmdSelectUser is bound again each time it is used, because it
                                ' serves the name and ID lookups for both technicians.
                                Me.cmdSelectUser.Connection = connection
                                Me.cmdSelectUser.Transaction = transaction

                                ' Example: technician text " ab " is looked up as "AB". When it is
                                ' found, MADEBYUSERID stores "ab".
                                Me.cmdSelectUser.Parameters("ID").Value = eventResult.Repeats.Item(I).Technician.Trim.ToUpper

                                ouser = Me.cmdSelectUser.ExecuteScalar()

                                ' A result made only of spaces counts as not found.
                                If ((Not ouser Is Nothing) AndAlso (ouser.ToString.Trim.Length > 0)) Then
                                    Me.cmdInsertResult.Parameters("MADEBY").Value = ouser
                                    Me.cmdInsertResult.Parameters("MADEBYUSERID").Value = eventResult.Repeats.Item(I).Technician.Trim
                                ElseIf ((Not eventResult.Repeats.Item(I).Technician Is Nothing) AndAlso (eventResult.Repeats.Item(I).Technician.Trim.Length > 0)) Then
                                    ' When the lookup finds nothing, this branch is always taken,
                                    ' because the outer test has already ruled out blank text.
                                    Me.cmdInsertResult.Parameters("MADEBY").Value = eventResult.Repeats.Item(I).Technician.Trim
                                End If
                            Else

                                ' Without technician text, the saving user is used. A DbCode of 0
                                ' skips the lookup, which leaves MADEBY and MADEBYUSERID null.
                                If user.DbCode <> 0 Then
                                    ' The lookup uses the saving user's database code, so the user
                                    ' passed to this method becomes the technician of the repeat.
                                    Me.cmdSelecUserByCode.Connection = connection
                                    Me.cmdSelecUserByCode.Transaction = transaction

                                    Me.cmdSelecUserByCode.Parameters("CODE").Value = user.DbCode

                                    ouser = Me.cmdSelecUserByCode.ExecuteScalar()

                                End If

                                ' ouser is still Nothing here when DbCode is 0, so the test fails
                                ' and both columns stay null.
                                If ((Not ouser Is Nothing) AndAlso (ouser.ToString.Trim.Length > 0)) Then
                                    Me.cmdInsertResult.Parameters("MADEBY").Value = ouser

                                    ' A second query fetches the user ID for the same code, so
                                    ' MADEBY and MADEBYUSERID come from two separate lookups.
                                    Me.cmdSelectUserIDByCode.Connection = connection
                                    Me.cmdSelectUserIDByCode.Transaction = transaction

                                    Me.cmdSelectUserIDByCode.Parameters("CODE").Value = user.DbCode
                                    Dim userID = Me.cmdSelectUserIDByCode.ExecuteScalar()
                                    ' ExecuteScalar returns Nothing when the query yields no row,
                                    ' and that is stored as null.
                                    Me.cmdInsertResult.Parameters("MADEBYUSERID").Value = If(userID Is Nothing, DBNull.Value, userID)
                                End If
                            End If

                            ' The second technician uses the same lookup. When not found, the
                            ' trimmed text itself becomes MADEBY2.
                            If Not eventResult.Repeats(I).Technician2 Is Nothing AndAlso Trim(eventResult.Repeats(I).Technician2).Length > 0 Then

                                Me.cmdSelectUser.Connection = connection
                                Me.cmdSelectUser.Transaction = transaction

                                ' Technician2 is trimmed and upper-cased in the same way as the
                                ' first technician.
                                Me.cmdSelectUser.Parameters("ID").Value = eventResult.Repeats.Item(I).Technician2.Trim.ToUpper

                                ' This lookup reuses ouser and overwrites whatever the first
                                ' technician's lookup left in it.
                                ouser = Me.cmdSelectUser.ExecuteScalar()
                                If ((Not ouser Is Nothing) AndAlso (ouser.ToString.Trim.Length > 0)) Then
                                    Me.cmdInsertResult.Parameters("MADEBY2").Value = ouser
                                    Me.cmdInsertResult.Parameters("MADEBYUSERID2").Value = eventResult.Repeats.Item(I).Technician2.Trim
                                Else
                                    ' This Else has no second test, because the outer If already
                                    ' required text that is not blank.
                                    Me.cmdInsertResult.Parameters("MADEBY2").Value = eventResult.Repeats.Item(I).Technician2.Trim
                                End If

                            End If


                            ' A TechnicianID is applied after the name lookups and overrides them.
                            ' MADEBY is replaced only when the ID is found, but MADEBYUSERID
                            ' always becomes the ID as given, neither trimmed nor upper-cased.
                            If (Not String.IsNullOrEmpty(eventResult.Repeats.Item(I).TechnicianID)) Then

                                ' Dim with Nothing gives user1 the type Object, so it can hold
                                ' whatever ExecuteScalar returns.
                                Dim user1 = Nothing

                                Me.cmdSelectUser.Connection = connection
                                Me.cmdSelectUser.Transaction = transaction

                                ' The ID is upper-cased but not trimmed, unlike the name lookups
                                ' above.
                                Me.cmdSelectUser.Parameters("ID").Value = eventResult.Repeats.Item(I).TechnicianID.ToUpper()

                                user1 = Me.cmdSelectUser.ExecuteScalar()

                                If (Not user1 Is Nothing) Then
                                    ' MADEBY is replaced only when the ID lookup returns
                                    ' something. A name found by the earlier lookup therefore
                                    ' stays when the ID is unknown.
                                    Me.cmdInsertResult.Parameters("MADEBY").Value = user1
                                End If

                                Me.cmdInsertResult.Parameters("MADEBYUSERID").Value = eventResult.Repeats.Item(I).TechnicianID

                                ' When _getMobileSecurityPlus returns true, an unknown ID aborts
                                ' the whole save. Otherwise the ID is stored even though no user
                                ' has it.
                                If Me._getMobileSecurityPlus.Invoke() AndAlso user1 Is Nothing Then
                                    ' The throw leaves the Try, so the Catch closes any open
                                    ' reader and rethrows. Rows already written by this call stay
                                    ' uncommitted in the caller's transaction.
                                    Throw New ApplicationException(LangMan.GetDialogText("user_id_not_found", _
                                                                     "The user ID '%1' for the person who calibrated the instrument was not found in the database. Calibration result cannot be saved.", _
                                                                     eventResult.Repeats.Item(I).TechnicianID))
                                End If
                            End If

                            ' The second technician ID follows the same rule for the MADEBY2
                            ' columns.
                            If (Not String.IsNullOrEmpty(eventResult.Repeats.Item(I).TechnicianID2)) Then

                                Dim user2 = Nothing

                                Me.cmdSelectUser.Connection = connection
                                Me.cmdSelectUser.Transaction = transaction

                                ' TechnicianID2 is upper-cased without trimming, like the first
                                ' ID.
                                Me.cmdSelectUser.Parameters("ID").Value = eventResult.Repeats.Item(I).TechnicianID2.ToUpper()

                                user2 = Me.cmdSelectUser.ExecuteScalar()

                                If (Not user2 Is Nothing) Then
                                    Me.cmdInsertResult.Parameters("MADEBY2").Value = user2
                                End If

                                Me.cmdInsertResult.Parameters("MADEBYUSERID2").Value = eventResult.Repeats.Item(I).TechnicianID2

                                ' _getMobileSecurityPlus is invoked again here, so it is called
                                ' once for each supplied ID rather than once per save.
                                If Me._getMobileSecurityPlus.Invoke() AndAlso user2 Is Nothing Then
                                    Throw New ApplicationException(LangMan.GetDialogText("user_id_not_found", _
                                                                     "The user ID '%1' for the person who calibrated the instrument was not found in the database. Calibration result cannot be saved.", _
                                                                     eventResult.Repeats.Item(I).TechnicianID2))
                                End If
                            End If

                            ' ASFOUND is True only for as-found repeats. As-left repeats, and
                            ' repeats with any other phase, store False.
                            .Parameters("ASFOUND").Value = eventResult.Repeats.Item(I).CalnPhase.[Equals](CalnPhases.AsFound)
                            ' EVENTCODE is the same for every repeat of this event, so all result
                            ' rows of one save share it.
                            .Parameters("EVENTCODE").Value = eventInfo.EventCode
                            ' REPEATNO is the number from the two numbering passes, or the
                            ' repeat's own number for any phase other than as-found and as-left.
                            .Parameters("REPEATNO").Value = eventResult.Repeats.Item(I).RepeatNr
                            ' With ShowDateOnly, the repeat time is stored at midnight of its
                            ' date.
                            If eventResult.ShowDateOnly Then
                                ' Date.Parse reads the short date string in the current culture,
                                ' which gives midnight of the repeat's date.
                                .Parameters("REPEATTIME").Value = Date.Parse(eventResult.Repeats.Item(I).CalnTime.ToShortDateString)
                            Else
                                .Parameters("REPEATTIME").Value = eventResult.Repeats.Item(I).CalnTime
                            End If

                            ' SHOWDATEONLY is passed here as the Boolean, not as the 1 or 0 used
                            ' on the event row.
                            .Parameters("SHOWDATEONLY").Value = eventResult.ShowDateOnly
                            ' CInt stores the integer value of the RepeatType enum.
                            .Parameters("REPEATTYPECODE").Value = CInt(eventResult.Repeats.Item(I).RepeatType)
                            ' The event-level UTC rule is applied here per repeat. The presence
                            ' test uses the event's TimeZone, but the conversion uses the repeat's
                            ' CalnTimeZone, so a repeat must carry one whenever the event does.
                            If GetTimespanWithoutMs(eventResult.Repeats.Item(I).CalnTimeUTCOffset) = GetTimespanWithoutMs(TimeSpan.MinValue) Then
                                If eventResult.TimeZone IsNot Nothing Then
                                    .Parameters("UTCTIME").Value = eventResult.Repeats.Item(I).CalnTimeZone.ToUniversalTime(eventResult.Repeats.Item(I).CalnTime)
                                Else
                                    .Parameters("UTCTIME").Value = DBNull.Value
                                End If
                            Else
                                ' With ShowDateOnly and a recorded offset, the local repeat time
                                ' is stored without shifting, and the next step cuts it to its
                                ' date.
                                If Not eventResult.ShowDateOnly Then
                                    If eventResult.Repeats.Item(I).CalnTimeIsDaylightSavingTime Then
                                        ' Example: 14:30 with an offset of +02:00 stores 11:30
                                        ' when the flag is set and 12:30 when it is not.
                                        .Parameters("UTCTIME").Value = (eventResult.Repeats.Item(I).CalnTime - eventResult.Repeats.Item(I).CalnTimeUTCOffset).AddHours(-1)
                                    Else
                                        .Parameters("UTCTIME").Value = eventResult.Repeats.Item(I).CalnTime - eventResult.Repeats.Item(I).CalnTimeUTCOffset
                                    End If
                                Else
                                    ' This writes the local repeat time into UTCTIME. The date cut
                                    ' below then turns it into midnight of the local date.
                                    .Parameters("UTCTIME").Value = eventResult.Repeats.Item(I).CalnTime
                                End If
                            End If
                            ' When only the date is shown, any DateTime in UTCTIME is cut to
                            ' midnight of its date. This includes the value from the time zone
                            ' conversion. The round trip uses the current culture's short date
                            ' format.
                            If eventResult.ShowDateOnly AndAlso TypeOf (.Parameters("UTCTIME").Value) Is DateTime Then .Parameters("UTCTIME").Value = Date.Parse(CDate(.Parameters("UTCTIME").Value).ToShortDateString)
                            ' SAVEDBYCODE uses the saving user for every repeat, whatever
                            ' technicians were set above.
                            If user.DbCode <> 0 Then
                                .Parameters("SAVEDBYCODE").Value = user.DbCode
                            Else
                                ' A DbCode of 0 stores a null SAVEDBYCODE, matching the case where
                                ' no user lookup ran above.
                                .Parameters("SAVEDBYCODE").Value = DBNull.Value
                            End If

                            ' Temperatures

                            .Parameters("TEMPUNCODE").Value = DBNull.Value

                            ' TEMPUNCODE is one unit column shared by every temperature on the
                            ' row. It starts as null, and each legal temperature with a nonzero
                            ' unit code overwrites it. The last one wins, in this order:
                            ' instrument, environment, environment after, input calibrator, output
                            ' calibrator. Example: an instrument temperature in unit A and an
                            ' output calibrator temperature in unit B store B for all of them.
                            ' Each temperature follows the same pattern. A missing or illegal
                            ' value stores null in both columns. A value with a defined resolution
                            ' stores RawReading and Resolution. A value with an undefined
                            ' resolution stores the Value object itself and a null resolution.
                            If (eventResult.Repeats(I).InstruTemp Is Nothing) Then
                                .Parameters("DEVTEMP").Value = DBNull.Value
                                .Parameters("DEVTEMPRESOL").Value = DBNull.Value
                            Else
                                ' Legality is tested before the resolution, so an illegal value
                                ' never reaches the unit code either.
                                If Not eventResult.Repeats(I).InstruTemp.Value.IsIllegalValue Then
                                    If (Not eventResult.Repeats(I).InstruTemp.Value.UndefinedResolution) Then
                                        .Parameters("DEVTEMP").Value = eventResult.Repeats(I).InstruTemp.Value.RawReading
                                        .Parameters("DEVTEMPRESOL").Value = eventResult.Repeats(I).InstruTemp.Value.Resolution
                                    Else
                                        ' With an undefined resolution the whole Value object is
                                        ' passed instead of RawReading, and the resolution column
                                        ' is null.
                                        .Parameters("DEVTEMP").Value = eventResult.Repeats(I).InstruTemp.Value
                                        .Parameters("DEVTEMPRESOL").Value = DBNull.Value
                                    End If
                                    ' The instrument temperature comes first in the order, so its
                                    ' unit can only replace the null set above.
                                    If eventResult.Repeats(I).InstruTemp.Unit.UnitCode <> 0 Then
                                        .Parameters("TEMPUNCODE").Value = eventResult.Repeats(I).InstruTemp.Unit.UnitCode
                                    End If
                                Else
                                    .Parameters("DEVTEMP").Value = DBNull.Value
                                    .Parameters("DEVTEMPRESOL").Value = DBNull.Value
                                End If
                            End If
                            If (eventResult.Repeats(I).EnviTemp Is Nothing) Then
                                .Parameters("ENVTEMP").Value = DBNull.Value
                                .Parameters("ENVTEMPRESOL").Value = DBNull.Value
                            Else
                                If Not eventResult.Repeats(I).EnviTemp.Value.IsIllegalValue Then
                                    If (Not eventResult.Repeats(I).EnviTemp.Value.UndefinedResolution) Then
                                        .Parameters("ENVTEMP").Value = eventResult.Repeats(I).EnviTemp.Value.RawReading
                                        .Parameters("ENVTEMPRESOL").Value = eventResult.Repeats(I).EnviTemp.Value.Resolution
                                    Else
                                        .Parameters("ENVTEMP").Value = eventResult.Repeats(I).EnviTemp.Value
                                        .Parameters("ENVTEMPRESOL").Value = DBNull.Value
                                    End If
                                    ' A unit code of 0 leaves TEMPUNCODE as it was, so the
                                    ' instrument's unit is kept if one was set.
                                    If eventResult.Repeats(I).EnviTemp.Unit.UnitCode <> 0 Then
                                        .Parameters("TEMPUNCODE").Value = eventResult.Repeats(I).EnviTemp.Unit.UnitCode
                                    End If
                                Else
                                    .Parameters("ENVTEMP").Value = DBNull.Value
                                    .Parameters("ENVTEMPRESOL").Value = DBNull.Value
                                End If
                            End If
                            ' after calibration environmental temperature
                            If (eventResult.Repeats(I).EnviTemp2 Is Nothing) Then
                                .Parameters("ENVTEMPAFTER").Value = DBNull.Value
                                .Parameters("ENVTEMPAFTERRESOL").Value = DBNull.Value
                            Else
                                If Not eventResult.Repeats(I).EnviTemp2.Value.IsIllegalValue Then
                                    If (Not eventResult.Repeats(I).EnviTemp2.Value.UndefinedResolution) Then
                                        .Parameters("ENVTEMPAFTER").Value = eventResult.Repeats(I).EnviTemp2.Value.RawReading
                                        .Parameters("ENVTEMPAFTERRESOL").Value = eventResult.Repeats(I).EnviTemp2.Value.Resolution
                                    Else
                                        .Parameters("ENVTEMPAFTER").Value = eventResult.Repeats(I).EnviTemp2.Value
                                        .Parameters("ENVTEMPAFTERRESOL").Value = DBNull.Value
                                    End If
                                    If eventResult.Repeats(I).EnviTemp2.Unit.UnitCode <> 0 Then
                                        .Parameters("TEMPUNCODE").Value = eventResult.Repeats(I).EnviTemp2.Unit.UnitCode
                                    End If
                                Else
                                    .Parameters("ENVTEMPAFTER").Value = DBNull.Value
                                    .Parameters("ENVTEMPAFTERRESOL").Value = DBNull.Value
                                End If
                            End If
                            ' calibrator temperatures
                            If (eventResult.Repeats(I).InCalibratorTemp Is Nothing) Then
                                .Parameters("ICALIBTEMP").Value = DBNull.Value
                                .Parameters("ICALIBTEMPRESOL").Value = DBNull.Value
                            Else
                                If Not eventResult.Repeats(I).InCalibratorTemp.Value.IsIllegalValue Then
                                    If (Not eventResult.Repeats(I).InCalibratorTemp.Value.UndefinedResolution) Then
                                        .Parameters("ICALIBTEMP").Value = eventResult.Repeats(I).InCalibratorTemp.Value.RawReading
                                        .Parameters("ICALIBTEMPRESOL").Value = eventResult.Repeats(I).InCalibratorTemp.Value.Resolution
                                    Else
                                        .Parameters("ICALIBTEMP").Value = eventResult.Repeats(I).InCalibratorTemp.Value
                                        .Parameters("ICALIBTEMPRESOL").Value = DBNull.Value
                                    End If
                                    If eventResult.Repeats(I).InCalibratorTemp.Unit.UnitCode <> 0 Then
                                        .Parameters("TEMPUNCODE").Value = eventResult.Repeats(I).InCalibratorTemp.Unit.UnitCode
                                    End If
                                Else
                                    .Parameters("ICALIBTEMP").Value = DBNull.Value
                                    .Parameters("ICALIBTEMPRESOL").Value = DBNull.Value
                                End If
                            End If
                            If (eventResult.Repeats(I).OutCalibratorTemp Is Nothing) Then
                                .Parameters("OCALIBTEMP").Value = DBNull.Value
                                .Parameters("OCALIBTEMPRESOL").Value = DBNull.Value
                            Else
                                If Not eventResult.Repeats(I).OutCalibratorTemp.Value.IsIllegalValue Then
                                    If (Not eventResult.Repeats(I).OutCalibratorTemp.Value.UndefinedResolution) Then
                                        .Parameters("OCALIBTEMP").Value = eventResult.Repeats(I).OutCalibratorTemp.Value.RawReading
                                        .Parameters("OCALIBTEMPRESOL").Value = eventResult.Repeats(I).OutCalibratorTemp.Value.Resolution
                                    Else
                                        .Parameters("OCALIBTEMP").Value = eventResult.Repeats(I).OutCalibratorTemp.Value
                                        .Parameters("OCALIBTEMPRESOL").Value = DBNull.Value
                                    End If

                                    ' The output calibrator comes last, so its nonzero unit code
                                    ' is the value TEMPUNCODE ends with.
                                    If eventResult.Repeats(I).OutCalibratorTemp.Unit.UnitCode <> 0 Then
                                        .Parameters("TEMPUNCODE").Value = eventResult.Repeats(I).OutCalibratorTemp.Unit.UnitCode
                                    End If
                                Else
                                    .Parameters("OCALIBTEMP").Value = DBNull.Value
                                    .Parameters("OCALIBTEMPRESOL").Value = DBNull.Value
                                End If
                            End If
                            ' environmental humidity
                            If (eventResult.Repeats(I).EnviHumidity Is Nothing) Then
                                ' Humidity has no unit column, so only its value and resolution
                                ' are stored.
                                .Parameters("ENVHUMI").Value = DBNull.Value
                                .Parameters("ENVHUMIRESOL").Value = DBNull.Value
                            Else
                                If Not eventResult.Repeats(I).EnviHumidity.Value.IsIllegalValue Then
                                    If (Not eventResult.Repeats(I).EnviHumidity.Value.UndefinedResolution) Then
                                        .Parameters("ENVHUMI").Value = eventResult.Repeats(I).EnviHumidity.Value.RawReading
                                        .Parameters("ENVHUMIRESOL").Value = eventResult.Repeats(I).EnviHumidity.Value.Resolution
                                    Else
                                        .Parameters("ENVHUMI").Value = eventResult.Repeats(I).EnviHumidity.Value
                                        .Parameters("ENVHUMIRESOL").Value = DBNull.Value
                                    End If

                                Else
                                    .Parameters("ENVHUMI").Value = DBNull.Value
                                    .Parameters("ENVHUMIRESOL").Value = DBNull.Value
                                End If
                            End If
                            ' environmental pressure
                            If (eventResult.Repeats(I).EnviPressure Is Nothing) Then
                                ' Pressure has its own unit column, ENVPUNITCODE, separate from
                                ' TEMPUNCODE. It is null whenever the pressure is missing or
                                ' illegal, or when its unit code is 0.
                                .Parameters("ENVPRESSURE").Value = DBNull.Value
                                .Parameters("ENVPRESSURERESOL").Value = DBNull.Value
                                .Parameters("ENVPUNITCODE").Value = DBNull.Value
                            Else
                                If Not eventResult.Repeats(I).EnviPressure.Value.IsIllegalValue Then
                                    If (Not eventResult.Repeats(I).EnviPressure.Value.UndefinedResolution) Then
                                        .Parameters("ENVPRESSURE").Value = eventResult.Repeats(I).EnviPressure.Value.RawReading
                                        .Parameters("ENVPRESSURERESOL").Value = eventResult.Repeats(I).EnviPressure.Value.Resolution
                                    Else
                                        .Parameters("ENVPRESSURE").Value = eventResult.Repeats(I).EnviPressure.Value
                                        .Parameters("ENVPRESSURERESOL").Value = DBNull.Value
                                    End If

                                    If eventResult.Repeats(I).EnviPressure.Unit.UnitCode <> 0 Then
                                        .Parameters("ENVPUNITCODE").Value = eventResult.Repeats(I).EnviPressure.Unit.UnitCode
                                    Else
                                        .Parameters("ENVPUNITCODE").Value = DBNull.Value
                                    End If
                                Else
                                    .Parameters("ENVPRESSURE").Value = DBNull.Value
                                    .Parameters("ENVPUNITCODE").Value = DBNull.Value
                                    .Parameters("ENVPRESSURERESOL").Value = DBNull.Value
                                End If
                            End If
                            ' An empty note stores null.
                            If eventResult.Repeats(I).CalNote IsNot Nothing AndAlso eventResult.Repeats(I).CalNote.Length > 0 Then
                                ' A note is stored at full length as given. Only an empty or
                                ' missing note becomes null.
                                .Parameters("CALNOTE").Value = eventResult.Repeats(I).CalNote
                            Else
                                .Parameters("CALNOTE").Value = DBNull.Value
                            End If
                            ' RJTEMP follows the value and resolution rule but never sets
                            ' TEMPUNCODE or any other unit column.
                            If (eventResult.Repeats(I).RJTemp Is Nothing) Then
                                .Parameters("RJTEMP").Value = DBNull.Value
                                .Parameters("RJTEMPRESOL").Value = DBNull.Value
                            Else
                                If Not eventResult.Repeats(I).RJTemp.Value.IsIllegalValue Then
                                    If (Not eventResult.Repeats(I).RJTemp.Value.UndefinedResolution) Then
                                        .Parameters("RJTEMP").Value = eventResult.Repeats(I).RJTemp.Value.RawReading
                                        .Parameters("RJTEMPRESOL").Value = eventResult.Repeats(I).RJTemp.Value.Resolution
                                    Else
                                        .Parameters("RJTEMP").Value = eventResult.Repeats(I).RJTemp.Value
                                        .Parameters("RJTEMPRESOL").Value = DBNull.Value
                                    End If
                                Else
                                    .Parameters("RJTEMP").Value = DBNull.Value
                                    .Parameters("RJTEMPRESOL").Value = DBNull.Value
                                End If
                            End If

                            ' An uncertainty of exactly 0 is stored as null, the same as an
                            ' illegal one, so a stored null cannot tell 0 apart from no value.
                            If (eventResult.Repeats(I).InputUncertainty Is Nothing) Then
                                .Parameters("INPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                                .Parameters("INPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                                .Parameters("INPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                                .Parameters("INPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                            Else
                                ' Example: an uncertainty reading of 0.05 is stored as 0.05, while
                                ' a reading of 0 or an illegal value stores null.
                                If eventResult.Repeats(I).InputUncertainty.Uncertainty1.IsIllegalValue Or eventResult.Repeats(I).InputUncertainty.Uncertainty1.Reading = 0 Then
                                    .Parameters("INPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                                Else
                                    ' Only Reading is stored. The uncertainty columns have no
                                    ' resolution column beside them.
                                    .Parameters("INPUTUNCERTAINTYVARIABLE1").Value = eventResult.Repeats(I).InputUncertainty.Uncertainty1.Reading
                                End If
                                If eventResult.Repeats(I).InputUncertainty.Uncertainty2.IsIllegalValue Or eventResult.Repeats(I).InputUncertainty.Uncertainty2.Reading = 0 Then
                                    .Parameters("INPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                                Else
                                    .Parameters("INPUTUNCERTAINTYVARIABLE2").Value = eventResult.Repeats(I).InputUncertainty.Uncertainty2.Reading
                                End If
                                If eventResult.Repeats(I).InputUncertainty.Uncertainty3.IsIllegalValue Or eventResult.Repeats(I).InputUncertainty.Uncertainty3.Reading = 0 Then
                                    .Parameters("INPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                                Else
                                    .Parameters("INPUTUNCERTAINTYVARIABLE3").Value = eventResult.Repeats(I).InputUncertainty.Uncertainty3.Reading
                                End If
                                If eventResult.Repeats(I).InputUncertainty.Uncertainty4.IsIllegalValue Or eventResult.Repeats(I).InputUncertainty.Uncertainty4.Reading = 0 Then
                                    .Parameters("INPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                                Else
                                    .Parameters("INPUTUNCERTAINTYVARIABLE4").Value = eventResult.Repeats(I).InputUncertainty.Uncertainty4.Reading
                                End If
                            End If

                            ' The output uncertainties follow the same four-column rule as the
                            ' input ones.
                            If (eventResult.Repeats(I).OutputUncertainty Is Nothing) Then
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                            Else
                                If eventResult.Repeats(I).OutputUncertainty.Uncertainty1.IsIllegalValue Or eventResult.Repeats(I).OutputUncertainty.Uncertainty1.Reading = 0 Then
                                    .Parameters("OUTPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                                Else
                                    .Parameters("OUTPUTUNCERTAINTYVARIABLE1").Value = eventResult.Repeats(I).OutputUncertainty.Uncertainty1.Reading
                                End If
                                If eventResult.Repeats(I).OutputUncertainty.Uncertainty2.IsIllegalValue Or eventResult.Repeats(I).OutputUncertainty.Uncertainty2.Reading = 0 Then
                                    .Parameters("OUTPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                                Else
                                    .Parameters("OUTPUTUNCERTAINTYVARIABLE2").Value = eventResult.Repeats(I).OutputUncertainty.Uncertainty2.Reading
                                End If
                                If eventResult.Repeats(I).OutputUncertainty.Uncertainty3.IsIllegalValue Or eventResult.Repeats(I).OutputUncertainty.Uncertainty3.Reading = 0 Then
                                    .Parameters("OUTPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                                Else
                                    .Parameters("OUTPUTUNCERTAINTYVARIABLE3").Value = eventResult.Repeats(I).OutputUncertainty.Uncertainty3.Reading
                                End If
                                If eventResult.Repeats(I).OutputUncertainty.Uncertainty4.IsIllegalValue Or eventResult.Repeats(I).OutputUncertainty.Uncertainty4.Reading = 0 Then
                                    .Parameters("OUTPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                                Else
                                    .Parameters("OUTPUTUNCERTAINTYVARIABLE4").Value = eventResult.Repeats(I).OutputUncertainty.Uncertainty4.Reading
                                End If
                            End If

                            ' The function type picks one branch for the whole event, and
                            ' ResultPoints must match it. A switch needs ResultPointsListSwitch, a
                            ' scale ResultPointsListScale, a checklist ResultCheckList, and every
                            ' other function ResultPointsListXmtr. A mismatch throws
                            ' InvalidCastException. The other branches' columns are never set
                            ' during that event.
                            If eventResult.InstruFunction.IsSwitch Then
                                ' Set and reset points come from the function's output, not the
                                ' repeat, so every repeat of the event stores the same values.
                                If CType(eventResult.InstruFunction.Output, IOBlockState).SetPoint.IsIllegalValue Then
                                    ' An illegal set point stores null in both columns, and it
                                    ' does so for every repeat of the event.
                                    .Parameters("SWSETPOINT").Value = DBNull.Value
                                    .Parameters("SWSETPOINTRESOL").Value = DBNull.Value
                                Else
                                    ' For a switch, the function's Output must be an IOBlockState.
                                    ' The cast is repeated at each use.
                                    If (Not CType(eventResult.InstruFunction.Output, IOBlockState).SetPoint.UndefinedResolution) Then
                                        .Parameters("SWSETPOINT").Value = CType(eventResult.InstruFunction.Output, IOBlockState).SetPoint.RawReading
                                        .Parameters("SWSETPOINTRESOL").Value = CType(eventResult.InstruFunction.Output, IOBlockState).SetPoint.Resolution
                                    Else
                                        ' With an undefined resolution the set point stores its
                                        ' Reading, not the whole Value object that the
                                        ' temperatures store.
                                        .Parameters("SWSETPOINT").Value = CType(eventResult.InstruFunction.Output, IOBlockState).SetPoint.Reading
                                        .Parameters("SWSETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.InstruFunction.Output, IOBlockState).ReSetPoint.IsIllegalValue Then
                                    .Parameters("SWRESETPOINT").Value = DBNull.Value
                                    .Parameters("SWRESETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.InstruFunction.Output, IOBlockState).ReSetPoint.UndefinedResolution) Then
                                        .Parameters("SWRESETPOINT").Value = CType(eventResult.InstruFunction.Output, IOBlockState).ReSetPoint.RawReading
                                        .Parameters("SWRESETPOINTRESOL").Value = CType(eventResult.InstruFunction.Output, IOBlockState).ReSetPoint.Resolution
                                    Else
                                        ' The reset point follows the same rule and stores Reading
                                        ' when the resolution is undefined.
                                        .Parameters("SWRESETPOINT").Value = CType(eventResult.InstruFunction.Output, IOBlockState).ReSetPoint.Reading
                                        .Parameters("SWRESETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If

                                ' For the maximum set and reset deviations, RawReading is stored
                                ' in both resolution cases. Only the resolution column differs.
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetDeviation.IsIllegalValue Then
                                    .Parameters("SWMAXSETERR").Value = DBNull.Value
                                    .Parameters("SWMAXSETERRRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetDeviation.UndefinedResolution) Then
                                        .Parameters("SWMAXSETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetDeviation.RawReading
                                        .Parameters("SWMAXSETERRRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetDeviation.Resolution
                                    Else
                                        .Parameters("SWMAXSETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetDeviation.RawReading
                                        .Parameters("SWMAXSETERRRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetDeviation.IsIllegalValue Then
                                    .Parameters("SWMAXRESETERR").Value = DBNull.Value
                                    .Parameters("SWMAXRESETERRRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetDeviation.UndefinedResolution) Then
                                        .Parameters("SWMAXRESETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetDeviation.RawReading
                                        .Parameters("SWMAXRESETERRRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetDeviation.Resolution
                                    Else
                                        .Parameters("SWMAXRESETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetDeviation.RawReading
                                        .Parameters("SWMAXRESETERRRESOL").Value = DBNull.Value
                                    End If
                                End If
                                ' From the deadbands on, an undefined resolution stores the whole
                                ' Value object, as the temperatures do, rather than RawReading.
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxDeadBand.IsIllegalValue Then
                                    .Parameters("SWMAXIMUMDEADBAND").Value = DBNull.Value
                                    .Parameters("SWMAXIMUMDEADBANDRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxDeadBand.UndefinedResolution) Then
                                        .Parameters("SWMAXIMUMDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxDeadBand.RawReading
                                        .Parameters("SWMAXIMUMDEADBANDRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxDeadBand.Resolution
                                    Else
                                        .Parameters("SWMAXIMUMDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxDeadBand
                                        .Parameters("SWMAXIMUMDEADBANDRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinDeadBand.IsIllegalValue Then
                                    .Parameters("SWMINIMUMDEADBAND").Value = DBNull.Value
                                    .Parameters("SWMINIMUMDEADBANDRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinDeadBand.UndefinedResolution) Then
                                        .Parameters("SWMINIMUMDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinDeadBand.RawReading
                                        .Parameters("SWMINIMUMDEADBANDRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinDeadBand.Resolution
                                    Else
                                        .Parameters("SWMINIMUMDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinDeadBand
                                        .Parameters("SWMINIMUMDEADBANDRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgDeadBand.IsIllegalValue Then
                                    .Parameters("SWAVERAGEDEADBAND").Value = DBNull.Value
                                    .Parameters("SWAVERAGEDEADBANDRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgDeadBand.UndefinedResolution) Then
                                        .Parameters("SWAVERAGEDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgDeadBand.RawReading
                                        .Parameters("SWAVERAGEDEADBANDRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgDeadBand.Resolution
                                    Else
                                        .Parameters("SWAVERAGEDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgDeadBand
                                        .Parameters("SWAVERAGEDEADBANDRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadband.IsIllegalValue Then
                                    .Parameters("SWSTDDEVDEADBAND").Value = DBNull.Value
                                    .Parameters("SWSTDDEVDEADBANDRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadband.UndefinedResolution) Then
                                        .Parameters("SWSTDDEVDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadband.RawReading
                                        .Parameters("SWSTDDEVDEADBANDRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadband.Resolution
                                    Else
                                        .Parameters("SWSTDDEVDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadband
                                        .Parameters("SWSTDDEVDEADBANDRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadbandOfAverage.IsIllegalValue Then
                                    .Parameters("SWSTDDEVOFAVERAGEDEADBAND").Value = DBNull.Value
                                    .Parameters("SWSTDDEVOFAVGDEADBANDRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadbandOfAverage.UndefinedResolution) Then
                                        .Parameters("SWSTDDEVOFAVERAGEDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadbandOfAverage.RawReading
                                        .Parameters("SWSTDDEVOFAVGDEADBANDRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadbandOfAverage.Resolution
                                    Else
                                        .Parameters("SWSTDDEVOFAVERAGEDEADBAND").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).StdDevDeadbandOfAverage
                                        .Parameters("SWSTDDEVOFAVGDEADBANDRESOL").Value = DBNull.Value
                                    End If
                                End If

                                ' The set and reset point extremes and averages below follow the
                                ' same three-way rule: null, RawReading with Resolution, or the
                                ' whole Value object.
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetPoint.IsIllegalValue Then
                                    .Parameters("SWMAXIMUMSETPOINT").Value = DBNull.Value
                                    .Parameters("SWMAXIMUMSETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetPoint.UndefinedResolution) Then
                                        .Parameters("SWMAXIMUMSETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetPoint.RawReading
                                        .Parameters("SWMAXIMUMSETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetPoint.Resolution
                                    Else
                                        .Parameters("SWMAXIMUMSETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxSetPoint
                                        .Parameters("SWMAXIMUMSETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetPoint.IsIllegalValue Then
                                    .Parameters("SWMAXIMUMRESETPOINT").Value = DBNull.Value
                                    .Parameters("SWMAXIMUMRESETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetPoint.UndefinedResolution) Then
                                        .Parameters("SWMAXIMUMRESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetPoint.RawReading
                                        .Parameters("SWMAXIMUMRESETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetPoint.Resolution
                                    Else
                                        .Parameters("SWMAXIMUMRESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxResetPoint
                                        .Parameters("SWMAXIMUMRESETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinSetPoint.IsIllegalValue Then
                                    .Parameters("SWMINIMUMSETPOINT").Value = DBNull.Value
                                    .Parameters("SWMINIMUMSETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinSetPoint.UndefinedResolution) Then
                                        .Parameters("SWMINIMUMSETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinSetPoint.RawReading
                                        .Parameters("SWMINIMUMSETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinSetPoint.Resolution
                                    Else
                                        .Parameters("SWMINIMUMSETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinSetPoint
                                        .Parameters("SWMINIMUMSETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinResetPoint.IsIllegalValue Then
                                    .Parameters("SWMINIMUMRESETPOINT").Value = DBNull.Value
                                    .Parameters("SWMINIMUMRESETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinResetPoint.UndefinedResolution) Then
                                        .Parameters("SWMINIMUMRESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinResetPoint.RawReading
                                        .Parameters("SWMINIMUMRESETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinResetPoint.Resolution
                                    Else
                                        .Parameters("SWMINIMUMRESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MinResetPoint
                                        .Parameters("SWMINIMUMRESETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetPoint.IsIllegalValue Then
                                    .Parameters("SWAVERAGESETPOINT").Value = DBNull.Value
                                    .Parameters("SWAVERAGESETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetPoint.UndefinedResolution) Then
                                        .Parameters("SWAVERAGESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetPoint.RawReading
                                        .Parameters("SWAVERAGESETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetPoint.Resolution
                                    Else
                                        .Parameters("SWAVERAGESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetPoint
                                        .Parameters("SWAVERAGESETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetPoint.IsIllegalValue Then
                                    .Parameters("SWAVERAGERESETPOINT").Value = DBNull.Value
                                    .Parameters("SWAVERAGERESETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetPoint.UndefinedResolution) Then
                                        .Parameters("SWAVERAGERESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetPoint.RawReading
                                        .Parameters("SWAVERAGERESETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetPoint.Resolution
                                    Else
                                        .Parameters("SWAVERAGERESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetPoint
                                        .Parameters("SWAVERAGERESETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).SetPointErrorStdDeviation.IsIllegalValue Then
                                    .Parameters("SWSTDDEVSETPOINT").Value = DBNull.Value
                                    .Parameters("SWSTDDEVSETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).SetPointErrorStdDeviation.UndefinedResolution) Then
                                        .Parameters("SWSTDDEVSETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).SetPointErrorStdDeviation.RawReading
                                        .Parameters("SWSTDDEVSETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).SetPointErrorStdDeviation.Resolution
                                    Else
                                        .Parameters("SWSTDDEVSETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).SetPointErrorStdDeviation
                                        .Parameters("SWSTDDEVSETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdSetDeviationOfAverage.IsIllegalValue Then
                                    .Parameters("SWSTDDEVOFAVERAGESETPOINT").Value = DBNull.Value
                                    .Parameters("SWSTDDEVOFAVGSETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdSetDeviationOfAverage.UndefinedResolution) Then
                                        .Parameters("SWSTDDEVOFAVERAGESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdSetDeviationOfAverage.RawReading
                                        .Parameters("SWSTDDEVOFAVGSETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdSetDeviationOfAverage.Resolution
                                    Else
                                        .Parameters("SWSTDDEVOFAVERAGESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdSetDeviationOfAverage
                                        .Parameters("SWSTDDEVOFAVGSETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).ResetPointErrorStdDeviation.IsIllegalValue Then
                                    .Parameters("SWSTDDEVRESETPOINT").Value = DBNull.Value
                                    .Parameters("SWSTDDEVRESETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).ResetPointErrorStdDeviation.UndefinedResolution) Then
                                        .Parameters("SWSTDDEVRESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).ResetPointErrorStdDeviation.RawReading
                                        .Parameters("SWSTDDEVRESETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).ResetPointErrorStdDeviation.Resolution
                                    Else
                                        .Parameters("SWSTDDEVRESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).ResetPointErrorStdDeviation
                                        .Parameters("SWSTDDEVRESETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdResetDeviationOfAverage.IsIllegalValue Then
                                    .Parameters("SWSTDDEVOFAVERAGERESETPOINT").Value = DBNull.Value
                                    .Parameters("SWSTDDEVOFAVGRESETPOINTRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdResetDeviationOfAverage.UndefinedResolution) Then
                                        .Parameters("SWSTDDEVOFAVERAGERESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdResetDeviationOfAverage.RawReading
                                        .Parameters("SWSTDDEVOFAVGRESETPOINTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdResetDeviationOfAverage.Resolution
                                    Else
                                        .Parameters("SWSTDDEVOFAVERAGERESETPOINT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AbsoluteStdResetDeviationOfAverage
                                        .Parameters("SWSTDDEVOFAVGRESETPOINTRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetDeviation.IsIllegalValue Then
                                    .Parameters("SWAVGSETERROR").Value = DBNull.Value
                                    .Parameters("SWAVGSETERRORRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetDeviation.UndefinedResolution) Then
                                        .Parameters("SWAVGSETERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetDeviation.RawReading
                                        .Parameters("SWAVGSETERRORRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetDeviation.Resolution
                                    Else
                                        .Parameters("SWAVGSETERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgSetDeviation
                                        .Parameters("SWAVGSETERRORRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetDeviation.IsIllegalValue Then
                                    .Parameters("SWAVGRESETERROR").Value = DBNull.Value
                                    .Parameters("SWAVGRESETERRORRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetDeviation.UndefinedResolution Then
                                        .Parameters("SWAVGRESETERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetDeviation.RawReading
                                        .Parameters("SWAVGRESETERRORRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetDeviation.Resolution
                                    Else
                                        .Parameters("SWAVGRESETERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).AvgResetDeviation
                                        .Parameters("SWAVGRESETERRORRESOL").Value = DBNull.Value
                                    End If
                                End If
                                ' Positive and negative maxima are kept in separate columns for
                                ' set and for reset, four value and resolution pairs in all.
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveSetDeviation.IsIllegalValue Then
                                    .Parameters("SWMAXPOSSETERR").Value = DBNull.Value
                                    .Parameters("SWMAXPOSSETERRRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveSetDeviation.UndefinedResolution Then
                                        .Parameters("SWMAXPOSSETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveSetDeviation.RawReading
                                        .Parameters("SWMAXPOSSETERRRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveSetDeviation.Resolution
                                    Else
                                        .Parameters("SWMAXPOSSETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveSetDeviation
                                        .Parameters("SWMAXPOSSETERRRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeSetDeviation.IsIllegalValue Then
                                    .Parameters("SWMAXNEGSETERR").Value = DBNull.Value
                                    .Parameters("SWMAXNEGSETERRRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeSetDeviation.UndefinedResolution Then
                                        .Parameters("SWMAXNEGSETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeSetDeviation.RawReading
                                        .Parameters("SWMAXNEGSETERRRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeSetDeviation.Resolution
                                    Else
                                        .Parameters("SWMAXNEGSETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeSetDeviation
                                        .Parameters("SWMAXNEGSETERRRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveResetDeviation.IsIllegalValue Then
                                    .Parameters("SWMAXPOSRESETERR").Value = DBNull.Value
                                    .Parameters("SWMAXPOSRESETERRRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveResetDeviation.UndefinedResolution Then
                                        .Parameters("SWMAXPOSRESETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveResetDeviation.RawReading
                                        .Parameters("SWMAXPOSRESETERRRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveResetDeviation.Resolution
                                    Else
                                        .Parameters("SWMAXPOSRESETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxPositiveResetDeviation
                                        .Parameters("SWMAXPOSRESETERRRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeResetDeviation.IsIllegalValue Then
                                    .Parameters("SWMAXNEGRESETERR").Value = DBNull.Value
                                    .Parameters("SWMAXNEGRESETERRRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeResetDeviation.UndefinedResolution Then
                                        .Parameters("SWMAXNEGRESETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeResetDeviation.RawReading
                                        .Parameters("SWMAXNEGRESETERRRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeResetDeviation.Resolution
                                    Else
                                        .Parameters("SWMAXNEGRESETERR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).MaxNegativeResetDeviation
                                        .Parameters("SWMAXNEGRESETERRRESOL").Value = DBNull.Value
                                    End If
                                End If
                                ' save incomplete calibration flag
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListSwitch).IncompleteCalibration(False, eventResult.Repeats(I).RepeatType) Then
                                    ' The incomplete flag is stored as 1 or 0, using the repeat's
                                    ' own type.
                                    .Parameters("INCOMPLETECALIBRATION").Value = 1
                                Else
                                    .Parameters("INCOMPLETECALIBRATION").Value = 0
                                End If
                            ElseIf eventResult.InstruFunction.IsScale Then
                                ' A scale repeat fills the span, zero, hysteresis and nonlinearity
                                ' columns it shares with the general branch, reading them from
                                ' ResultPointsListScale.
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).SpanError.IsIllegalValue Then
                                    .Parameters("AVERAGESPANERROR").Value = DBNull.Value
                                    .Parameters("AVERAGESPANERRORRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).SpanError.UndefinedResolution) Then
                                        .Parameters("AVERAGESPANERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).SpanError.RawReading
                                        .Parameters("AVERAGESPANERRORRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).SpanError.Resolution
                                    Else
                                        .Parameters("AVERAGESPANERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).SpanError
                                        .Parameters("AVERAGESPANERRORRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ZeroError.IsIllegalValue Then
                                    .Parameters("AVERAGEZEROERROR").Value = DBNull.Value
                                    .Parameters("AVERAGEZEROERRORRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ZeroError.UndefinedResolution) Then
                                        .Parameters("AVERAGEZEROERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ZeroError.RawReading
                                        .Parameters("AVERAGEZEROERRORRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ZeroError.Resolution
                                    Else
                                        .Parameters("AVERAGEZEROERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ZeroError
                                        .Parameters("AVERAGEZEROERRORRESOL").Value = DBNull.Value
                                    End If
                                End If


                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxHysteresis.IsIllegalValue Then
                                    .Parameters("MAXIMUMHYSTERESIS").Value = DBNull.Value
                                    .Parameters("MAXIMUMHYSTERESISRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxHysteresis.UndefinedResolution) Then
                                        .Parameters("MAXIMUMHYSTERESIS").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxHysteresis.RawReading
                                        .Parameters("MAXIMUMHYSTERESISRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxHysteresis.Resolution
                                    Else
                                        .Parameters("MAXIMUMHYSTERESIS").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxHysteresis
                                        .Parameters("MAXIMUMHYSTERESISRESOL").Value = DBNull.Value
                                    End If
                                End If
                                ' MaxNonConformity goes to the MAXIMUMNONLINEARITY columns for
                                ' both scale and general functions.
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxNonConformity.IsIllegalValue Then
                                    .Parameters("MAXIMUMNONLINEARITY").Value = DBNull.Value
                                    .Parameters("MAXIMUMNONLINEARITYRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxNonConformity.UndefinedResolution) Then
                                        .Parameters("MAXIMUMNONLINEARITY").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxNonConformity.RawReading
                                        .Parameters("MAXIMUMNONLINEARITYRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxNonConformity.Resolution
                                    Else
                                        .Parameters("MAXIMUMNONLINEARITY").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxNonConformity
                                        .Parameters("MAXIMUMNONLINEARITYRESOL").Value = DBNull.Value
                                    End If
                                End If
                                ' For a repeatability test under a USP41 procedure, MAXERROR holds
                                ' the USP41 maximum accuracy error with no resolution. Every other
                                ' repeat stores the maximum displayed error. AndAlso evaluates the
                                ' scale procedure cast only for repeatability tests.
                                If eventResult.Repeats(I).RepeatType = Constants.RepeatTypes.Repeatability AndAlso _
                                    CType(eventResult.CalnProcedure, CalnProcedureScale).USP41RepeatabilityTest Then
                                    If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleUSP41RepeatabilityMaxAccuracyError.IsIllegalValue Then
                                        .Parameters("MAXERROR").Value = DBNull.Value
                                        .Parameters("MAXERRORRESOL").Value = DBNull.Value
                                    Else
                                        ' The USP41 accuracy error is passed as the whole Value
                                        ' object, not its RawReading.
                                        .Parameters("MAXERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleUSP41RepeatabilityMaxAccuracyError
                                        .Parameters("MAXERRORRESOL").Value = DBNull.Value
                                    End If
                                Else
                                    ' MaxDispError keeps RawReading in both resolution cases, as
                                    ' it does in the general branch.
                                    If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxDispError.IsIllegalValue Then
                                        .Parameters("MAXERROR").Value = DBNull.Value
                                        .Parameters("MAXERRORRESOL").Value = DBNull.Value
                                    Else
                                        If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxDispError.UndefinedResolution) Then
                                            .Parameters("MAXERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxDispError.RawReading
                                            .Parameters("MAXERRORRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxDispError.Resolution
                                        Else
                                            .Parameters("MAXERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).MaxDispError.RawReading
                                            .Parameters("MAXERRORRESOL").Value = DBNull.Value
                                        End If
                                    End If
                                End If

                                ' The repeatability standard deviation is stored only for
                                ' repeatability tests. Every other repeat stores null in both
                                ' columns.
                                If eventResult.Repeats(I).RepeatType = Constants.RepeatTypes.Repeatability Then
                                    ' Example: a repeatability repeat with a legal deviation and a
                                    ' defined resolution stores RawReading and Resolution. A
                                    ' minimum weight repeat stores null in these columns.
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleRepeatabilityStdDeviation.IsIllegalValue Then
                                        If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleRepeatabilityStdDeviation.UndefinedResolution) Then
                                            .Parameters("SCAREPEATABILITYSTDDEVIATION").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleRepeatabilityStdDeviation.RawReading
                                            .Parameters("SCAREPEATABILITYSTDDEVRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleRepeatabilityStdDeviation.Resolution
                                        Else
                                            .Parameters("SCAREPEATABILITYSTDDEVRESOL").Value = DBNull.Value
                                            .Parameters("SCAREPEATABILITYSTDDEVIATION").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleRepeatabilityStdDeviation.RawReading
                                        End If
                                    Else
                                        .Parameters("SCAREPEATABILITYSTDDEVIATION").Value = DBNull.Value
                                        .Parameters("SCAREPEATABILITYSTDDEVRESOL").Value = DBNull.Value
                                    End If
                                Else
                                    .Parameters("SCAREPEATABILITYSTDDEVIATION").Value = DBNull.Value
                                    .Parameters("SCAREPEATABILITYSTDDEVRESOL").Value = DBNull.Value
                                End If

                                ' The minimum weight standard deviation is stored only for minimum
                                ' weight tests. Every other repeat stores null.
                                If eventResult.Repeats(I).RepeatType = Constants.RepeatTypes.MinimumWeight Then
                                    ' The minimum weight deviation is taken only from minimum
                                    ' weight repeats. The repeat type decides this, not the
                                    ' procedure.
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightStdDeviation.IsIllegalValue Then
                                        If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightStdDeviation.UndefinedResolution) Then
                                            .Parameters("SCAMINIMUMWEIGHTSTDDEVIATION").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightStdDeviation.RawReading
                                            .Parameters("SCAMINWEIGHTSTDDEVRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightStdDeviation.Resolution
                                        Else
                                            .Parameters("SCAMINIMUMWEIGHTSTDDEVIATION").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightStdDeviation.RawReading
                                            .Parameters("SCAMINWEIGHTSTDDEVRESOL").Value = DBNull.Value
                                        End If
                                    Else
                                        .Parameters("SCAMINIMUMWEIGHTSTDDEVIATION").Value = DBNull.Value
                                        .Parameters("SCAMINWEIGHTSTDDEVRESOL").Value = DBNull.Value
                                    End If
                                Else
                                    .Parameters("SCAMINIMUMWEIGHTSTDDEVIATION").Value = DBNull.Value
                                    .Parameters("SCAMINWEIGHTSTDDEVRESOL").Value = DBNull.Value
                                End If

                                ' SCAMINIMUMWEIGHTUNCERTAINTY is shared. A minimum weight test
                                ' stores its uncertainty there, a USP41 repeatability test stores
                                ' the USP41 repeatability, and any other repeat stores null.
                                If eventResult.Repeats(I).RepeatType = Constants.RepeatTypes.MinimumWeight Then
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightUncertainty.IsIllegalValue Then
                                        If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightUncertainty.UndefinedResolution) Then
                                            .Parameters("SCAMINIMUMWEIGHTUNCERTAINTY").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightUncertainty.RawReading
                                            .Parameters("SCAMINWEIGHTUNCERTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightUncertainty.Resolution
                                        Else
                                            .Parameters("SCAMINIMUMWEIGHTUNCERTAINTY").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleMinimumWeightUncertainty.RawReading
                                            .Parameters("SCAMINWEIGHTUNCERTRESOL").Value = DBNull.Value
                                        End If
                                    Else
                                        .Parameters("SCAMINIMUMWEIGHTUNCERTAINTY").Value = DBNull.Value
                                        .Parameters("SCAMINWEIGHTUNCERTRESOL").Value = DBNull.Value
                                    End If
                                ElseIf eventResult.Repeats(I).RepeatType = Constants.RepeatTypes.Repeatability AndAlso _
         CType(eventResult.CalnProcedure, CalnProcedureScale).USP41RepeatabilityTest Then
                                    ' Example: a USP41 repeatability repeat fills
                                    ' SCAMINIMUMWEIGHTUNCERTAINTY from ScaleUSP41Repeatability. A
                                    ' repeatability repeat under a procedure without the USP41
                                    ' test stores null.
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleUSP41Repeatability.IsIllegalValue Then
                                        If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleUSP41Repeatability.UndefinedResolution) Then
                                            .Parameters("SCAMINIMUMWEIGHTUNCERTAINTY").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleUSP41Repeatability.RawReading
                                            .Parameters("SCAMINWEIGHTUNCERTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleUSP41Repeatability.Resolution
                                        Else
                                            .Parameters("SCAMINIMUMWEIGHTUNCERTAINTY").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).ScaleUSP41Repeatability.RawReading
                                            .Parameters("SCAMINWEIGHTUNCERTRESOL").Value = DBNull.Value
                                        End If
                                    Else
                                        .Parameters("SCAMINIMUMWEIGHTUNCERTAINTY").Value = DBNull.Value
                                        .Parameters("SCAMINWEIGHTUNCERTRESOL").Value = DBNull.Value
                                    End If
                                Else
                                    .Parameters("SCAMINIMUMWEIGHTUNCERTAINTY").Value = DBNull.Value
                                    .Parameters("SCAMINWEIGHTUNCERTRESOL").Value = DBNull.Value
                                End If

                                ' The theoretical and calculated minimum weights are stored only
                                ' for USP41 repeatability tests.
                                If eventResult.Repeats(I).RepeatType = Constants.RepeatTypes.Repeatability AndAlso _
                                    CType(eventResult.CalnProcedure, CalnProcedureScale).USP41RepeatabilityTest Then
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityTheoreticalMinimumWeight.IsIllegalValue Then
                                        If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityTheoreticalMinimumWeight.UndefinedResolution) Then
                                            .Parameters("SCATHEORETICALMINWEIGHT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityTheoreticalMinimumWeight.RawReading
                                            .Parameters("SCATHEORETICALMINWEIGHTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityTheoreticalMinimumWeight.Resolution
                                        Else
                                            .Parameters("SCATHEORETICALMINWEIGHT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityTheoreticalMinimumWeight.RawReading
                                            .Parameters("SCATHEORETICALMINWEIGHTRESOL").Value = DBNull.Value
                                        End If
                                    Else
                                        .Parameters("SCATHEORETICALMINWEIGHT").Value = DBNull.Value
                                        .Parameters("SCATHEORETICALMINWEIGHTRESOL").Value = DBNull.Value
                                    End If
                                Else
                                    .Parameters("SCATHEORETICALMINWEIGHT").Value = DBNull.Value
                                    .Parameters("SCATHEORETICALMINWEIGHTRESOL").Value = DBNull.Value
                                End If

                                ' The calculated minimum weight is gated by the same repeat type
                                ' and USP41 test as the theoretical minimum weight.
                                If eventResult.Repeats(I).RepeatType = Constants.RepeatTypes.Repeatability AndAlso _
                                    CType(eventResult.CalnProcedure, CalnProcedureScale).USP41RepeatabilityTest Then
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityCalculatedMinimumWeight.IsIllegalValue Then
                                        If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityCalculatedMinimumWeight.UndefinedResolution) Then
                                            .Parameters("SCACALCULATEDMINWEIGHT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityCalculatedMinimumWeight.RawReading
                                            .Parameters("SCACALCULATEDMINWEIGHTRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityCalculatedMinimumWeight.Resolution
                                        Else
                                            .Parameters("SCACALCULATEDMINWEIGHT").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).USP41RepeatabilityCalculatedMinimumWeight.RawReading
                                            .Parameters("SCACALCULATEDMINWEIGHTRESOL").Value = DBNull.Value
                                        End If
                                    Else
                                        .Parameters("SCACALCULATEDMINWEIGHT").Value = DBNull.Value
                                        .Parameters("SCACALCULATEDMINWEIGHTRESOL").Value = DBNull.Value
                                    End If
                                Else
                                    .Parameters("SCACALCULATEDMINWEIGHT").Value = DBNull.Value
                                    .Parameters("SCACALCULATEDMINWEIGHTRESOL").Value = DBNull.Value
                                End If

                                ' save incomplete calibration flag
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListScale).IncompleteCalibration(False, eventResult.Repeats(I).RepeatType) Then
                                    ' Every branch passes False and the repeat's own RepeatType to
                                    ' IncompleteCalibration, so the flag is decided per repeat.
                                    .Parameters("INCOMPLETECALIBRATION").Value = 1
                                Else
                                    .Parameters("INCOMPLETECALIBRATION").Value = 0
                                End If
                            ElseIf eventResult.InstruFunction.IsCheckList Then
                                ' save incomplete calibration flag
                                If CType(eventResult.Repeats(I).ResultPoints, ResultCheckList).IncompleteCalibration(False, eventResult.Repeats(I).RepeatType) Then
                                    ' Among the type-specific columns, a checklist repeat stores
                                    ' only its incomplete flag.
                                    .Parameters("INCOMPLETECALIBRATION").Value = 1
                                Else
                                    .Parameters("INCOMPLETECALIBRATION").Value = 0
                                End If
                            Else
                                ' Every function that is not a switch, scale or checklist stores
                                ' span, zero, hysteresis, nonlinearity and maximum error here.
                                ' MAXERROR keeps RawReading in both resolution cases.
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).SpanError.IsIllegalValue Then
                                    .Parameters("AVERAGESPANERROR").Value = DBNull.Value
                                    .Parameters("AVERAGESPANERRORRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).SpanError.UndefinedResolution Then
                                        .Parameters("AVERAGESPANERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).SpanError.RawReading
                                        .Parameters("AVERAGESPANERRORRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).SpanError.Resolution
                                    Else
                                        ' With an undefined resolution the span error stores the
                                        ' whole Value object, while MAXERROR further down stores
                                        ' RawReading.
                                        .Parameters("AVERAGESPANERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).SpanError
                                        .Parameters("AVERAGESPANERRORRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).ZeroError.IsIllegalValue Then
                                    .Parameters("AVERAGEZEROERROR").Value = DBNull.Value
                                    .Parameters("AVERAGEZEROERRORRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).ZeroError.UndefinedResolution Then
                                        .Parameters("AVERAGEZEROERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).ZeroError.RawReading
                                        .Parameters("AVERAGEZEROERRORRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).ZeroError.Resolution
                                    Else
                                        .Parameters("AVERAGEZEROERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).ZeroError
                                        .Parameters("AVERAGEZEROERRORRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxHysteresis.IsIllegalValue Then
                                    .Parameters("MAXIMUMHYSTERESIS").Value = DBNull.Value
                                    .Parameters("MAXIMUMHYSTERESISRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxHysteresis.UndefinedResolution Then
                                        .Parameters("MAXIMUMHYSTERESIS").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxHysteresis.RawReading
                                        .Parameters("MAXIMUMHYSTERESISRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxHysteresis.Resolution
                                    Else
                                        .Parameters("MAXIMUMHYSTERESIS").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxHysteresis
                                        .Parameters("MAXIMUMHYSTERESISRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxNonConformity.IsIllegalValue Then
                                    .Parameters("MAXIMUMNONLINEARITY").Value = DBNull.Value
                                    .Parameters("MAXIMUMNONLINEARITYRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxNonConformity.UndefinedResolution Then
                                        .Parameters("MAXIMUMNONLINEARITY").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxNonConformity.RawReading
                                        .Parameters("MAXIMUMNONLINEARITYRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxNonConformity.Resolution
                                    Else
                                        .Parameters("MAXIMUMNONLINEARITY").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxNonConformity
                                        .Parameters("MAXIMUMNONLINEARITYRESOL").Value = DBNull.Value
                                    End If
                                End If
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxDispError.IsIllegalValue Then
                                    .Parameters("MAXERROR").Value = DBNull.Value
                                    .Parameters("MAXERRORRESOL").Value = DBNull.Value
                                Else
                                    If (Not CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxDispError.UndefinedResolution) Then
                                        .Parameters("MAXERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxDispError.RawReading
                                        .Parameters("MAXERRORRESOL").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxDispError.Resolution
                                    Else
                                        .Parameters("MAXERROR").Value = CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).MaxDispError.RawReading
                                        .Parameters("MAXERRORRESOL").Value = DBNull.Value
                                    End If
                                End If

                                ' save incomplete calibration flag
                                If CType(eventResult.Repeats(I).ResultPoints, ResultPointsListXmtr).IncompleteCalibration(False, eventResult.Repeats(I).RepeatType) Then
                                    .Parameters("INCOMPLETECALIBRATION").Value = 1
                                Else
                                    .Parameters("INCOMPLETECALIBRATION").Value = 0
                                End If
                            End If
                            ' The save time is taken once, so the local and UTC columns describe
                            ' the same instant.
                            .Parameters("ADDITIONALERRORSTATUSCODE").Value = eventResult.Repeats(I).AdditionalErrorStatus
                            ' DateTime.Now is read once per repeat, so the repeats of one event
                            ' can carry slightly different save times.
                            Dim tempSaveTime As DateTime = System.DateTime.Now
                            .Parameters("SAVETIME").Value = tempSaveTime
                            ' ToUniversalTime converts using the local time zone of the machine
                            ' running this code, not the event's TimeZone or offset.
                            .Parameters("SAVEUTCTIME").Value = tempSaveTime.ToUniversalTime

                            ' CALPASSED and SAVESOURCECODE are copied straight from the repeat.
                            .Parameters("CALPASSED").Value = eventResult.Repeats(I).Passed
                            .Parameters("SAVESOURCECODE").Value = eventResult.Repeats(I).SaveSource
                            ' Every new repeat is stored as valid.
                            .Parameters("ISVALIDREPEAT").Value = 1
                            ' A task time of 0 stores null.
                            If eventResult.Repeats(I).TaskTime <> 0 Then
                                ' TaskTime is stored as given whenever it is not 0, negative
                                ' values included.
                                .Parameters("WORKTIMEUSED").Value = eventResult.Repeats(I).TaskTime
                            Else
                                .Parameters("WORKTIMEUSED").Value = DBNull.Value
                            End If
                            ' Empty user texts are stored as null. The five check values are
                            ' stored as they are.
                            If eventResult.Repeats(I).RepeatUFText1 IsNot Nothing AndAlso eventResult.Repeats(I).RepeatUFText1.Length > 0 Then
                                ' The repeat user texts are stored at full length. Only empty or
                                ' missing texts become null.
                                .Parameters("UFTEXT1").Value = eventResult.Repeats(I).RepeatUFText1
                            Else
                                .Parameters("UFTEXT1").Value = DBNull.Value
                            End If

                            If eventResult.Repeats(I).RepeatUFText2 IsNot Nothing AndAlso eventResult.Repeats(I).RepeatUFText2.Length > 0 Then
                                .Parameters("UFTEXT2").Value = eventResult.Repeats(I).RepeatUFText2
                            Else
                                .Parameters("UFTEXT2").Value = DBNull.Value
                            End If

                            If eventResult.Repeats(I).RepeatUFText3 IsNot Nothing AndAlso eventResult.Repeats(I).RepeatUFText3.Length > 0 Then
                                .Parameters("UFTEXT3").Value = eventResult.Repeats(I).RepeatUFText3
                            Else
                                .Parameters("UFTEXT3").Value = DBNull.Value
                            End If

                            If eventResult.Repeats(I).RepeatUFText4 IsNot Nothing AndAlso eventResult.Repeats(I).RepeatUFText4.Length > 0 Then
                                .Parameters("UFTEXT4").Value = eventResult.Repeats(I).RepeatUFText4
                            Else
                                .Parameters("UFTEXT4").Value = DBNull.Value
                            End If

                            If eventResult.Repeats(I).RepeatUFText5 IsNot Nothing AndAlso eventResult.Repeats(I).RepeatUFText5.Length > 0 Then
                                .Parameters("UFTEXT5").Value = eventResult.Repeats(I).RepeatUFText5
                            Else
                                .Parameters("UFTEXT5").Value = DBNull.Value
                            End If

                            ' Each check value is stored as given, so False is written as False,
                            ' not as null.
                            .Parameters("UFBOOLEAN1").Value = eventResult.Repeats(I).RepeatUFCheck1
                            .Parameters("UFBOOLEAN2").Value = eventResult.Repeats(I).RepeatUFCheck2
                            .Parameters("UFBOOLEAN3").Value = eventResult.Repeats(I).RepeatUFCheck3
                            .Parameters("UFBOOLEAN4").Value = eventResult.Repeats(I).RepeatUFCheck4
                            .Parameters("UFBOOLEAN5").Value = eventResult.Repeats(I).RepeatUFCheck5
                            ' execute
                            .ExecuteNonQuery()
                        End With
                        'end part 1 result
                        'start part 2 result
                        cmdSelectNewRepeatCode.Connection = connection
                        ' cmdSelectNewRepeatCode is bound to the same connection and transaction
                        ' as the result insert that has just run.
                        cmdSelectNewRepeatCode.Transaction = transaction
                        ' The new repeat code is read right after the result insert on the same
                        ' transaction and passed to InsertResultPoints, which stores the points
                        ' under it. Nothing may be inserted between that insert and this read.
                        Dim newRepeatCode As Integer = CInt(cmdSelectNewRepeatCode.ExecuteScalar)
                        ' InsertResultPoints receives the repeat and its new code together with
                        ' the user and the function. The points it writes had SetEventResult
                        ' called on them above.
                        Me.InsertResultPoints(user, eventResult, _
                                              eventResult.Repeats.Item(I), _
                                              newRepeatCode, _
                                              eventResult.InstruFunction, connection, transaction)
                    End If
                Next

                ' Cached result rows are dropped again once all repeats have been inserted, as
                ' they were before the first insert.
                cacheCommand.removeAllCachedResultsRow()

                ' The average result is written after every repeat and its points, keyed by the
                ' event code.
                Me.SaveAverageResult(False, eventResult, _
                                     eventInfo.EventCode, _
                                     connection, _
                                     transaction)

            ElseIf l_repeat_count > 0 Then
                ' This is raised only when the count taken at the start was positive while the
                ' list is now empty.
                Throw New ValleRo.BxNoDataExeption("")
            End If

            ' The event is raised after every call that ends without an exception, including one
            ' that saved nothing because there were no repeats.
            RaiseEvent OnDataChangedEvent(eventResult, Changetypes.Added)

            ' eventInfo carries an event code only when at least one repeat existed. With no
            ' repeats, the code is never assigned.
            Return eventInfo
        Catch ex As Exception
            ' Any reader still open from a step above is closed before the exception leaves,
            ' whichever step failed. The exception is then rethrown to the caller.
            If Not reader Is Nothing Then
                ' Only the reader last assigned to the variable is closed here. Readers from
                ' earlier steps were closed within those steps.
                reader.Close()
            End If
            ' The caught exception is passed on to the caller. This method neither commits nor
            ' rolls back the transaction.
            Throw ex
        End Try
    End Function

#End Region

End Class
