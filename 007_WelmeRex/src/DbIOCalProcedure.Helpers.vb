' Audit comparison and database lookups for calibration procedures. CheckListsDiffers and
' CompareUserDefinedSensorType compare a reference object with a result object field by field, and
' send each differing field through CreateLogRow. CreateLogRow adds an audit row to the caller's
' ArrayList only when the normalized before and after texts differ. The lookup and update methods
' attach the caller's connection and transaction to a prepared command field before they execute
' it, so the work runs inside whatever transaction the caller holds. SwitchClose and SwitchOpen
' set _switchClose and _switchOpen, which GetSetStates returns, so set them first or GetSetStates
' yields their unset values.
Imports AldeNex.BaseUtilities
Imports ValtaRa.CalnProcedure
Imports ValleRo.EventStateWO
Imports ValtaRa
Imports AldeNex
Imports ValtaRa.Constants
Imports CoreMath
Imports System.Data.OleDb

Partial Public Class DbIOCalProcedure
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Compares the ELVILIX checklist against the result checklist and appends one audit row per
    ''' difference. The object reference on every row is "PosDevID/function name/procedure name".
    ''' </summary>
    Private Function CheckListsDiffers(ByVal ELVILIXCheckListGroups As List(Of CheckListGroup),
                                       ByVal ResultCheckListGroups As List(Of CheckListGroup),
                                       ByVal CMXinstrument As CalnProcedure,
                                       ByVal PosDevID As String,
                                       ByVal LogRows As ArrayList) As ArrayList
        ' A group count mismatch logs a single CHECKLISTGROUPCOUNT row and skips all deeper
        ' comparison. For example, 3 reference groups against 2 result groups gives one row with
        ' before "3" and after "2". The counts reach CreateLogRow as text.
        If ELVILIXCheckListGroups.Count <> ResultCheckListGroups.Count Then
            CreateLogRow(LogRows, "CHECKLISTGROUPCOUNT", "CALPROCEDURE", "CALPROCEDURE",
                         PosDevID & "/" & CMXinstrument.InstruFunction.Name & "/" & CMXinstrument.Name,
                         ELVILIXCheckListGroups.Count, ResultCheckListGroups.Count)
        Else
            For Each cmxqrCheckListGroup As CheckListGroup In ELVILIXCheckListGroups
                ' Groups are paired by their index in the ELVILIX list, so a reordered but otherwise
                ' equal list is logged as name changes.
                If cmxqrCheckListGroup.Name <> ResultCheckListGroups(ELVILIXCheckListGroups.IndexOf(cmxqrCheckListGroup)).Name Then
                    CreateLogRow(LogRows, "CHECKLISTGROUPNAME", "CALPROCEDURE", "CALPROCEDURE", PosDevID & "/" & CMXinstrument.InstruFunction.Name & "/" & CMXinstrument.Name, cmxqrCheckListGroup.Name, ResultCheckListGroups(ELVILIXCheckListGroups.IndexOf(cmxqrCheckListGroup)).Name)
                End If
                ' An item count mismatch logs one row and skips the per-item checks for this group
                ' only. The remaining groups are still compared.
                If cmxqrCheckListGroup.CheckListItems.Count <> ResultCheckListGroups(ELVILIXCheckListGroups.IndexOf(cmxqrCheckListGroup)).CheckListItems.Count Then
                    CreateLogRow(LogRows, "CHECKLISTITEMCOUNT", "CALPROCEDURE", "CALPROCEDURE", PosDevID & "/" & CMXinstrument.InstruFunction.Name & "/" & CMXinstrument.Name, cmxqrCheckListGroup.CheckListItems.Count, ResultCheckListGroups(ELVILIXCheckListGroups.IndexOf(cmxqrCheckListGroup)).CheckListItems.Count)
                Else
                    For Each cmxqrCheckListItem As CheckListItem In cmxqrCheckListGroup.CheckListItems
                        ' Items are paired by their position within the group, the same way groups
                        ' are paired, so the result item at the same index is the one compared.
                        If cmxqrCheckListItem.ID <> ResultCheckListGroups(ELVILIXCheckListGroups.IndexOf(cmxqrCheckListGroup)).CheckListItems(cmxqrCheckListGroup.CheckListItems.IndexOf(cmxqrCheckListItem)).ID Then
                            CreateLogRow(LogRows, "CHECKLISTITEMID", "CALPROCEDURE", "CALPROCEDURE", PosDevID & "/" & CMXinstrument.InstruFunction.Name & "/" & CMXinstrument.Name, cmxqrCheckListItem.ID, ResultCheckListGroups(ELVILIXCheckListGroups.IndexOf(cmxqrCheckListGroup)).CheckListItems(cmxqrCheckListGroup.CheckListItems.IndexOf(cmxqrCheckListItem)).ID)
                        End If
                        ' Descriptions go through
                        ' ValleRo.Helpers.CompareStringsIgnoringLineFeedCharacters instead of a
                        ' plain <>. When that helper reports a difference, CreateLogRow still
                        ' compares the raw texts before adding the row.
                        If Not ValleRo.Helpers.CompareStringsIgnoringLineFeedCharacters(cmxqrCheckListItem.Description, ResultCheckListGroups(ELVILIXCheckListGroups.IndexOf(cmxqrCheckListGroup)).CheckListItems(cmxqrCheckListGroup.CheckListItems.IndexOf(cmxqrCheckListItem)).Description) Then
                            CreateLogRow(LogRows, "CHECKLISTITEMDESCRIPTION", "CALPROCEDURE", "CALPROCEDURE", PosDevID & "/" & CMXinstrument.InstruFunction.Name & "/" & CMXinstrument.Name, cmxqrCheckListItem.Description, ResultCheckListGroups(ELVILIXCheckListGroups.IndexOf(cmxqrCheckListGroup)).CheckListItems(cmxqrCheckListGroup.CheckListItems.IndexOf(cmxqrCheckListItem)).Description)
                        End If
                    Next cmxqrCheckListItem
                End If
            Next cmxqrCheckListGroup
        End If
        ' The list returned is the same instance the caller passed in, now holding any rows added
        ' above.
        Return LogRows
    End Function

    ''' <summary>
    ''' Builds a slash-separated list of localized labels for the flags set in the mask, always in
    ''' the order Passed, Failed, Skipped. With the default texts, Passed plus Skipped gives
    ''' "Passed/Skipped", and a mask with none of these flags gives "".
    ''' </summary>
    Private Function GetRequiredResultNoteAtText(ByVal requireResultNoteValue As Constants.RequireResultNote) As String
        Dim requiredResultNoteAt As String = ""
        ' A flag counts as set only when all of its bits survive the And, so combined masks are
        ' tested flag by flag.
        If (requireResultNoteValue And Constants.RequireResultNote.Passed) = Constants.RequireResultNote.Passed Then
            requiredResultNoteAt = requiredResultNoteAt & TalbedexLang.LangMan.GetFormText("CalProcedure", "lblResultNotePassed", "Passed", TalbedexLang.LangMan.ReturnTextTypes.Normal)
        End If
        If (requireResultNoteValue And Constants.RequireResultNote.Failed) = Constants.RequireResultNote.Failed Then
            ' The slash is added only when text is already present, so the result never starts
            ' with a separator.
            requiredResultNoteAt = If(requiredResultNoteAt = "", requiredResultNoteAt,
                                              requiredResultNoteAt & "/") & TalbedexLang.LangMan.GetFormText("CalProcedure", "lblResultNoteFailed", "Failed", TalbedexLang.LangMan.ReturnTextTypes.Normal)
        End If
        If (requireResultNoteValue And Constants.RequireResultNote.Skipped) = Constants.RequireResultNote.Skipped Then
            requiredResultNoteAt = If(requiredResultNoteAt = "", requiredResultNoteAt,
                                              requiredResultNoteAt & "/") & TalbedexLang.LangMan.GetFormText("CalProcedure", "lblResultNoteSkipped", "Skipped", TalbedexLang.LangMan.ReturnTextTypes.Normal)
        End If
        Return requiredResultNoteAt
    End Function

    ''' <summary>
    ''' Appends a row to LogRows in place and returns that same list. Values arriving as doubles or
    ''' integers are converted to text on the way in.
    ''' </summary>
    Private Function CreateLogRow(ByVal LogRows As ArrayList, ByVal Field As String, ByVal Table As String, _
                                                    ByVal ObjName As String, ByVal ObjRef As String, _
                                                    ByVal ValueBefore As String, ByVal ValueAfter As String) As ArrayList
        ' Lägger till och returnerar en ny rad om ValueBefore och ValueAfter är olika.
        Dim row As New ValleRo.AuditTrail.AuditLogRow
        ' The row is stamped with the local clock time at the moment of the call, not with any
        ' time from the compared data.
        row.Date = Now
        row.Field = Field
        row.Table = Table
        row.ObjectName = ObjName
        row.ObjectRef = ObjRef
        ' A Nothing or empty string and the text "NaN" both become "". An undefined number and a
        ' missing value therefore count as equal, while NaN against "1.5" logs "" then "1.5".
        If ValueBefore = Nothing Or ValueBefore = "NaN" Then
            row.ValueBefore = ""
        Else
            row.ValueBefore = ValueBefore
        End If
        If ValueAfter = Nothing Or ValueAfter = "NaN" Then
            row.ValueAfter = ""
        Else
            row.ValueAfter = ValueAfter
        End If
        ' Only a real difference after normalization is kept, so a caller may call this
        ' unconditionally. The callers in this class also pre-check with <>.
        If row.ValueBefore.ToString <> row.ValueAfter.ToString Then
            LogRows.Add(row)
        End If
        Return LogRows
    End Function

    Private Function GetValueForCode(ByVal table As String, ByVal code As Integer, _
                                     ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As String
        ' Returns the first column of the first row. If there is no row, ExecuteScalar gives
        ' Nothing and that is returned.
        Dim cmdSelect As IDbCommand = New OleDbCommand("SELECT VALUE FROM " & table & " WHERE CODE = " & code, connection, transaction)
        Dim value As String
        Try
            ' A DBNull value cannot be converted to String and throws. That exception, like any
            ' other from the query, is caught and turned into "".
            value = cmdSelect.ExecuteScalar
        Catch
            value = ""
        End Try
        ' The Try catches every exception, so the command is always disposed.
        cmdSelect.Dispose()
        Return value
    End Function

    ''' <summary>
    ''' Looks up a unit by matching its symbol against either UNITNAME or SIUNIT within the given
    ''' quantity code. If nothing matches, it returns a fresh MeasUnit with default fields and no
    ''' symbol set.
    ''' </summary>
    Private Function GetUnitDataForUDUnit(ByVal unit As MeasUnit, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As MeasUnit
        Dim unitData As New MeasUnit
        Dim cmd = New OleDbCommand("SELECT CODE, REFERUNITCODE, FACTOR " & _
                                       "FROM MEASUNIT " & _
                                       "WHERE(UNITNAME = ? OR SIUNIT = ?) AND QUANTITYCODE = ?", _
                                       connection, transaction)
        ' Vi gör datatypen VarWChar lite extra bred så att strängen inte blir för lång
        Dim parName = New OleDbParameter("UNITNAME", OleDbType.VarWChar, 64, "UNITNAME")
        parName.Value = unit.Symbol
        cmd.Parameters.Add(parName)
        Dim parSiName = New OleDbParameter("SIUNIT", OleDbType.VarWChar, 16, "SIUNIT")
        parSiName.Value = unit.Symbol
        cmd.Parameters.Add(parSiName)
        Dim parQuanCode = New OleDbParameter("QUANTITYCODE", OleDbType.Integer)
        parQuanCode.Value = unit.QuantityCode
        cmd.Parameters.Add(parQuanCode)
        Dim rdr As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
        ' Only the first matching row is read. Any further matches are ignored.
        If rdr.Read Then
            unitData.UnitCode = ReadDb.GetInt32(rdr, "CODE")
            unitData.Symbol = unit.Symbol
            unitData.RefUnit = ReadDb.GetInt32(rdr, "REFERUNITCODE")
            unitData.Factor = ReadDb.GetDouble(rdr, "FACTOR")
        End If
        rdr.Close()
        cmd.Dispose()
        Return unitData
    End Function

    ''' <summary>
    ''' Maps 0 to the close text and 1 to the open text. Any other code gives "".
    ''' </summary>
    Private Function GetSetStates(ByVal code As Integer) As String
        Select Case code
            Case 0
                Return _switchClose
            Case 1
                Return _switchOpen
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Logs differences in the Callendar-Van Dusen coefficients, resolution and limits between a
    ''' reference sensor type and the result sensor. It also rewrites ResultCDV's limits in place,
    ''' so the caller's object is changed.
    ''' </summary>
    Private Sub CompareUserDefinedSensorType(ByVal dbReloadNeeded As Boolean, ByVal ELVILIXSensor As MeasSensor,
                                             ByVal ResultCDV As SensorCallendarVanDusen, ByVal itemID As String,
                                             ByVal LogRows As ArrayList, ByVal connection As IDbConnection,
                                             ByVal transaction As IDbTransaction)
        Dim TypeSensorCDV As SensorCallendarVanDusen = Nothing

        ' With a reload the reference values come from the database by the result sensor's name.
        ' Otherwise they come from ELVILIXSensor, but only if it is a Callendar-Van Dusen sensor. In
        ' every other case nothing is compared.
        If dbReloadNeeded Then
            ' If the database has no row for this name, GetUserDefinedSensor returns Nothing and
            ' nothing below runs.
            TypeSensorCDV = GetUserDefinedSensor(ResultCDV.Name, connection, transaction)
        ElseIf TypeOf ELVILIXSensor Is SensorCallendarVanDusen Then
            TypeSensorCDV = DirectCast(ELVILIXSensor, SensorCallendarVanDusen)
        End If

        If TypeSensorCDV IsNot Nothing Then
            ' Coefficients are compared as doubles with exact <>, so any change in the stored
            ' double produces a row.
            If TypeSensorCDV.R0 <> ResultCDV.R0 Then CreateLogRow(LogRows, "R0", "ENTITY", "ENTITY", _
                                        itemID & "/" & TypeSensorCDV.Name, TypeSensorCDV.R0, ResultCDV.R0)
            If TypeSensorCDV.A <> ResultCDV.A Then CreateLogRow(LogRows, "A", "ENTITY", "ENTITY", _
                                        itemID & "/" & TypeSensorCDV.Name, TypeSensorCDV.A, ResultCDV.A)
            If TypeSensorCDV.B <> ResultCDV.B Then CreateLogRow(LogRows, "B", "ENTITY", "ENTITY", _
                                       itemID & "/" & TypeSensorCDV.Name, TypeSensorCDV.B, ResultCDV.B)
            If TypeSensorCDV.C <> ResultCDV.C Then CreateLogRow(LogRows, "C", "ENTITY", "ENTITY", _
                                        itemID & "/" & TypeSensorCDV.Name, TypeSensorCDV.C, ResultCDV.C)
            If TypeSensorCDV.resolution <> ResultCDV.resolution Then CreateLogRow(LogRows, "RESOLUTION",
                    "ENTITY", "ENTITY",
                    itemID & "/" & TypeSensorCDV.Name, TypeSensorCDV.resolution, ResultCDV.resolution)


            ' Granskning om lowlimit och highlimit ändrats i tider. Limits görs avrundning beroende på hur upplösningen har
            ' ändrasts. Om någon av tälen som kommer från katalogen är odefinierade så görs ingen 
            ' avrundning eftersom man vet inte hur stort talet skulle vara.

            Dim TypeSensorLowLimit As Value = New Value(TypeSensorCDV.LowLimit.ToString, Value.UseAwayFromZeroRounding)
            Dim TypeSensorHighLimit As Value = New Value(TypeSensorCDV.HighLimit.ToString, Value.UseAwayFromZeroRounding)
            If TypeSensorLowLimit.IsIllegalValue = True Then TypeSensorLowLimit = New Value(ResultCDV.LowLimit.ToString, Value.UseAwayFromZeroRounding)
            If TypeSensorHighLimit.IsIllegalValue = True Then TypeSensorHighLimit = New Value(ResultCDV.HighLimit.ToString, Value.UseAwayFromZeroRounding)

            ' Rounding happens before the comparison below. A result limit that differs only
            ' beyond the reference resolution is therefore rounded away and not logged.
            ResultCDV.LowLimit = New Value(ResultCDV.LowLimit, TypeSensorLowLimit.Resolution, Value.UseAwayFromZeroRounding).ToDouble
            ResultCDV.HighLimit = New Value(ResultCDV.HighLimit, TypeSensorHighLimit.Resolution, Value.UseAwayFromZeroRounding).ToDouble

            If TypeSensorCDV.LowLimit <> ResultCDV.LowLimit Then CreateLogRow(LogRows, "LOWLIMIT", "ENTITY",
                    "ENTITY", itemID & "/" & TypeSensorCDV.Name, TypeSensorCDV.LowLimit, ResultCDV.LowLimit)
            If TypeSensorCDV.HighLimit <> ResultCDV.HighLimit Then CreateLogRow(LogRows, "HIGHLIMIT", "ENTITY",
                   "ENTITY", itemID & "/" & TypeSensorCDV.Name, TypeSensorCDV.HighLimit, ResultCDV.HighLimit)

        End If
    End Sub

    ''' <summary>
    ''' Reads the sensor type by name with the prepared command, taking only the first row. It
    ''' returns Nothing when no row matches.
    ''' </summary>
    Private Function GetUserDefinedSensor(ByVal stype As String,
                                  ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As SensorCallendarVanDusen
        Dim sensor As SensorCallendarVanDusen = Nothing
        Dim rdr As IDataReader

        ' Old parameter values are cleared before the new name is bound, because the command
        ' object is reused across calls.
        AldeNex.Helpers.ClearParameters(cmdGetUserDefinedSensor.Parameters)
        With cmdGetUserDefinedSensor
            .Connection = connection
            .Transaction = transaction
            .Parameters("VALUE").Value = stype
            rdr = .ExecuteReader(CommandBehavior.SingleResult)
            If rdr.Read Then
                sensor = New SensorCallendarVanDusen(ReadDb.GetInt32(rdr, "CODE"))
                sensor.Name = stype
                sensor.R0 = ReadDb.GetDouble(rdr, "R0")
                sensor.A = ReadDb.GetDouble(rdr, "A")
                sensor.B = ReadDb.GetDouble(rdr, "B")
                sensor.C = ReadDb.GetDouble(rdr, "C")
                sensor.LowLimit = ReadDb.GetDouble(rdr, "LOWLIMIT")
                sensor.HighLimit = ReadDb.GetDouble(rdr, "HIGHLIMIT")
                sensor.resolution = ReadDb.GetInt32(rdr, "DISPLAYRESOLUTION")
            End If
            rdr.Close()
        End With
        Return sensor
    End Function
    ''' <summary>
    ''' Shares its backing field with GetSetStates, which returns this text for code 0.
    ''' </summary>
    Public Property SwitchClose() As String
        Get
            Return _switchClose
        End Get
        Set(ByVal Value As String)
            _switchClose = Value
        End Set
    End Property

    ''' <summary>
    ''' Shares its backing field with GetSetStates, which returns this text for code 1.
    ''' </summary>
    Public Property SwitchOpen() As String
        Get
            Return _switchOpen
        End Get
        Set(ByVal Value As String)
            _switchOpen = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the prepared cmdDeleteUFVisibility command for the given table and field pair. The
    ''' affected row count is discarded.
    ''' </summary>
    Public Sub DefineUserFieldVisibility(ByVal sTable As String, ByVal sField As String, _
                       ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        AldeNex.Helpers.ClearParameters(cmdDeleteUFVisibility.Parameters)
        With cmdDeleteUFVisibility
            .Connection = connection
            .Transaction = transaction
            .Parameters("TABLENAME").Value = sTable
            .Parameters("FIELDNAME").Value = sField
            .ExecuteNonQuery()
        End With
    End Sub

    Public Function GetWorkorderStatus(ByVal procCode As Integer, ByVal connection As IDbConnection,
                                       ByVal transaction As IDbTransaction) As Constants.WorkOrderStatuses

        With cmdGetWorkorderStatus
            .Connection = connection
            .Transaction = transaction
            .Parameters("CODE").Value = procCode
            ' Parameter values are set by name, so their order in the command's parameter
            ' collection decides the positional binding, not the order of these assignments.
            Dim value = cmdGetWorkorderStatus.ExecuteScalar

            ' A missing row, DBNull or empty text makes the method return Nothing, which for this
            ' enum is its zero value. Any other value is cast to the enum.
            If ((value IsNot Nothing) AndAlso Not String.IsNullOrEmpty(value.ToString)) Then
                Return CType(value, Constants.WorkOrderStatuses)
            Else
                Return Nothing
            End If
        End With
    End Function

    Public Sub SetProcedureWONumberHistory(ByVal eventCode As Integer, ByVal woNumber As String,
                                           ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

        ' Values are bound by name, so the order of the two assignments does not matter. The
        ' command's collection order decides the binding.
        With cmdSetProcedureWONumberHistory
            .Connection = connection
            .Transaction = transaction
            .Parameters("WORKORDERNUMBER").Value = woNumber
            .Parameters("EVENTCODE").Value = eventCode
            .ExecuteNonQuery()
        End With
    End Sub

    Public Sub SetWorkorderStatus(ByVal procCode As Integer, ByVal woStatus As Constants.WorkOrderStatuses,
                                 ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

        ' Writes the enum's underlying value as the status code of the procedure row with the
        ' given code.
        With cmdSetWorkorderStatus
            .Connection = connection
            .Transaction = transaction
            .Parameters("WORKORDERSTATUSCODE").Value = woStatus
            .Parameters("CODE").Value = procCode
            .ExecuteNonQuery()
        End With
    End Sub

    Public Function GetProcedureCodeByFuncCode(ByVal funcCode As Integer,
                                           ByVal active As Boolean,
                                           ByVal connection As IDbConnection,
                                           ByVal transaction As IDbTransaction) As Integer

        With cmdGetProcedureCodeByFuncCode
            .Connection = connection
            .Transaction = transaction
            .Parameters("FUNCCODE").Value = funcCode
            ' The Boolean is stored as 1 or 0 because the command's ISACTIVE parameter takes a
            ' number.
            If active = True Then
                .Parameters("ISACTIVE").Value = 1
            Else
                .Parameters("ISACTIVE").Value = 0
            End If

            ' Only the first column of the first row is used. When no row matches, Return Nothing
            ' yields 0 for the Integer result.
            Dim code = .ExecuteScalar
            If code IsNot Nothing Then
                Return CType(code, Integer)
            Else
                Return Nothing
            End If
        End With
    End Function

    ''' <summary>
    ''' Same filter as GetProcedureCodeByFuncCode, but every matching row is collected. The list is
    ''' empty when nothing matches.
    ''' </summary>
    Public Function GetProcedureCodesByFuncCode(ByVal funcCode As Integer,
                                           ByVal active As Boolean,
                                           ByVal connection As IDbConnection,
                                           ByVal transaction As IDbTransaction) As List(Of Integer)

        Dim procedureCodes As New List(Of Integer)
        Dim reader As IDataReader
        With cmdGetProcedureCodesByFuncCode
            .Connection = connection
            .Transaction = transaction
            .Parameters("FUNCCODE").Value = funcCode
            If active = True Then
                .Parameters("ISACTIVE").Value = 1
            Else
                .Parameters("ISACTIVE").Value = 0
            End If
        End With

        reader = cmdGetProcedureCodesByFuncCode.ExecuteReader(CommandBehavior.SingleResult)
        While reader.Read
            procedureCodes.Add(ReadDb.GetInt32(reader, "CODE"))
        End While
        If reader IsNot Nothing Then reader.Close()

        Return procedureCodes
    End Function

    Public Function GetEventCodesForSavedCalibrations(ByVal calProcCode As Integer,
                                                      ByVal connection As IDbConnection,
                                                      ByVal transaction As IDbTransaction) As Integer()

        ' A procedure counts as a position calibration when it has a non-null position function
        ' code. No row or DBNull falls to the device branch.
        Dim posFuncCode As Object
        Dim eventCodes As New List(Of Integer)
        With cmdGetPosFuncCodeByProcCode
            .Connection = connection
            .Transaction = transaction
            .Parameters("CODE").Value = calProcCode
            posFuncCode = .ExecuteScalar

            If posFuncCode IsNot Nothing AndAlso posFuncCode IsNot System.DBNull.Value Then 'cal procedure is a position calibration procedure
                With cmdGetEventCodesForSavedPosCalibrations
                    .Connection = connection
                    .Transaction = transaction
                    .Parameters("CODE").Value = calProcCode
                    Dim reader = .ExecuteReader
                    While reader.Read
                        eventCodes.Add(CType(reader("EVENTCODE"), Integer))
                    End While
                    reader.Close()
                End With
            Else
                With cmdGetEventCodesForSavedDevCalibrations
                    .Connection = connection
                    .Transaction = transaction
                    .Parameters("CODE").Value = calProcCode
                    Dim reader = .ExecuteReader
                    While reader.Read
                        eventCodes.Add(CType(reader("EVENTCODE"), Integer))
                    End While
                    reader.Close()
                End With
            End If
        End With
        ' Both branches fill the same list, so the array holds the event codes from exactly one of
        ' the two queries. It is empty when no rows match.
        Return eventCodes.ToArray
    End Function

    ''' <summary>
    ''' True for the eight unit codes listed: the hertz family, their reciprocals, CPM and CPH.
    ''' False for every other code.
    ''' </summary>
    Private Function IsFrequencyUnit(ByVal UnitCode As Integer) As Boolean
        Select Case UnitCode
            Case Units.HZ, Units.KHZ, Units.MHZ, Units.ONE_PER_HZ, Units.ONE_PER_KHZ, Units.ONE_PER_MHZ, Units.CPM, Units.CPH
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function GetInitCalDate(ByVal calProcCode As Integer,
                                   ByVal connection As IDbConnection,
                                   ByVal transaction As IDbTransaction) As Date
        ' Date.MinValue is the fallback when no date is found.
        Dim calDate As Date = Date.MinValue

        Try
            With cmdGetInitCalDate
                .Connection = connection
                .Transaction = transaction
                .Parameters("CODE").Value = calProcCode
                Dim currentCalDate = .ExecuteScalar()
                ' A missing row, a null value or empty text leaves the fallback in place.
                If currentCalDate IsNot Nothing AndAlso Not String.IsNullOrEmpty(currentCalDate.ToString) Then
                    calDate = CType(currentCalDate, Date)
                End If
            End With
        Catch
        End Try

        Return calDate
    End Function
End Class
