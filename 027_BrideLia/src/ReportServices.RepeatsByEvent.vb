' Builds the list of repeat entries shown for one event and keeps instance flags that record the
' event's class. GetRepeatsByEvent reads the event's repeat rows into labelled Result objects and
' can add averaging entries. It then runs a second query per entry to count its test points.
' GetEventClass, GetEventClassByRepeatCode and SetEventClass each map an event class code onto the
' shared fields _bSwitch, _bScale, _bCheckList and _bStandardCalibration, so code that reads those
' fields sees whichever of them ran last. ReadFieldsFromDataset turns one reader row into
' RecordObj entries, GetPlantStructure yields the plant-structure entries, and both close the
' reader they are given.
Imports System.Data.OleDb
Imports ValtaRa
Imports AldeNex
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.BxData
Imports ValtaRa.Constants
Imports FensaVik
Imports System.Text

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

    ''' <summary>
    ''' Works in two passes: rows are first collected into resultsFound with a test point count of
    ''' 0, then each is rebuilt with the real count from cmdGetTestPoints. Averaging entries are
    ''' added when _ShowAverage is set. Any exception closes a still-open reader and is rethrown as
    ''' a BxErrorMessageException that carries only the message.
    ''' </summary>
    Private Function IReportServices_GetRepeatsByEvent(dataConnection As IDataConnection, EventObj As Result, showUTCOffset As Boolean) As Result() Implements IReportServices.GetRepeatsByEvent
        Dim pointCount As Integer

        ' RepeatList receives the second-pass results that carry real test point counts;
        ' resultsFound only holds the first-pass results.
        Dim RepeatList As New ArrayList
        Dim RepeatStr As String = ""
        Dim resultsFound As New ArrayList

        ' In the first pass these count as-found and as-left rows. In the bHasSilpings branch they
        ' are reused to sum test points instead.
        Dim AsFoundCount, AsLeftCount As Integer
        ' Holds the CODE of the first as-found and first as-left row; the averaging entries use it
        ' as their repeat code.
        Dim AsFoundPointCode, AsLeftPointCode As Integer
        Dim dbReader As IDataReader = Nothing

        ' Each flag is raised when any row has EVENTCLASSCODE 2, 3 or 5; together they choose
        ' which averaging path runs, if any.
        Dim bHasSilpings, bHasScales, bHasCheckLists As Boolean
        Dim resultsTmp As Result

        Try
            ' The shared command is bound to the caller's connection on every call, and the
            ' event's code is its only parameter.
            cmdGetRepeatsByEventCode.Connection = dataConnection.DbConnection
            cmdGetRepeatsByEventCode.Parameters("EVENTCODE").Value = EventObj.EventCode
            dbReader = cmdGetRepeatsByEventCode.ExecuteReader(CommandBehavior.SingleResult)

            AsFoundCount = 0
            AsLeftCount = 0

            While dbReader.Read = True
                ' A single row can raise at most one of the three flags, but the flags accumulate
                ' across rows and are never reset within the call.
                If Not IsDBNull(dbReader.Item("EVENTCLASSCODE")) Then
                    If CInt(dbReader.Item("EVENTCLASSCODE")) = 2 Then
                        bHasSilpings = True
                    End If
                End If
                If Not IsDBNull(dbReader.Item("EVENTCLASSCODE")) Then
                    If CInt(dbReader.Item("EVENTCLASSCODE")) = 3 Then
                        bHasScales = True
                    End If
                End If
                If Not IsDBNull(dbReader.Item("EVENTCLASSCODE")) Then
                    If CInt(dbReader.Item("EVENTCLASSCODE")) = 5 Then
                        bHasCheckLists = True
                    End If
                End If
                ' ShowLongName is cleared for every row read and set back to True only when
                ' _ShowAverage is on. The caller's event object is therefore left changed.
                EventObj.ShowLongName = False

                ' ASFOUND 1 takes the as-found branch and 0 the as-left branch; a null ASFOUND
                ' adds to neither count.
                If Not IsDBNull(dbReader.Item("ASFOUND")) Then
                    If CInt(dbReader.Item("ASFOUND")) = 1 Then
                        AsFoundCount += 1

                        ' Only the first as-found row's CODE is kept, because later rows do not
                        ' reach this assignment once the count is above 1.
                        If AsFoundCount = 1 Then
                            If Not IsDBNull(dbReader.Item("CODE")) Then
                                AsFoundPointCode = CType(dbReader.Item("CODE"), Integer)
                            End If
                        End If

                        ' The label has the form prefix - formatted time - as-found text(n). For
                        ' example, REPEATNO 3 gives "(3)", and a null REPEATNO gives "(0)".
                        If Not IsDBNull(dbReader.Item("REPEATNO")) Then
                            RepeatStr = EventObj.NamePrefix & " - " &
                                        DateTimeHandler.ShowDateTimeWithUTCOffset(
                                            ReadDb.GetDateTime(dbReader, "REPEATTIME"),
                                            ReadDb.GetDateTime(dbReader, "UTCTIME"),
                                            showUTCOffset,
                                            ReadDb.GetBool(dbReader, "SHOWDATEONLY")) & " - " & _uiTextAsFound &
                                        "(" & CType(dbReader.Item("REPEATNO"), Integer) & ")"
                        Else
                            RepeatStr = EventObj.NamePrefix & " - " &
                                        DateTimeHandler.ShowDateTimeWithUTCOffset(
                                            ReadDb.GetDateTime(dbReader, "REPEATTIME"),
                                            ReadDb.GetDateTime(dbReader, "UTCTIME"),
                                            showUTCOffset,
                                            ReadDb.GetBool(dbReader, "SHOWDATEONLY")) & " - " & _uiTextAsFound &
                                        "(0)"
                        End If
                    ElseIf Not IsDBNull(dbReader.Item("ASFOUND")) Then
                        If CInt(dbReader.Item("ASFOUND")) = 0 Then
                            ' The as-left side mirrors the as-found side: it counts the row, keeps
                            ' the first CODE and builds the same label with the as-left text.
                            AsLeftCount += 1

                            If AsLeftCount = 1 Then
                                If Not IsDBNull(dbReader.Item("CODE")) Then
                                    AsLeftPointCode = CType(dbReader.Item("CODE"), Integer)
                                End If
                            End If

                            If Not IsDBNull(dbReader.Item("REPEATNO")) Then
                                RepeatStr = EventObj.NamePrefix & " - " &
                                        DateTimeHandler.ShowDateTimeWithUTCOffset(
                                            ReadDb.GetDateTime(dbReader, "REPEATTIME"),
                                            ReadDb.GetDateTime(dbReader, "UTCTIME"),
                                            showUTCOffset,
                                            ReadDb.GetBool(dbReader, "SHOWDATEONLY")) & " - " & _uiTextAsLeft &
                                        "(" & CType(dbReader.Item("REPEATNO"), Integer) & ")"
                            Else
                                RepeatStr = EventObj.NamePrefix & " - " &
                                        DateTimeHandler.ShowDateTimeWithUTCOffset(
                                            ReadDb.GetDateTime(dbReader, "REPEATTIME"),
                                            ReadDb.GetDateTime(dbReader, "UTCTIME"),
                                            showUTCOffset,
                                            ReadDb.GetBool(dbReader, "SHOWDATEONLY")) & " - " & _uiTextAsLeft &
                                        "(0)"
                            End If
                        End If
                    End If
                End If

                ' Reset to 0 so every first-pass Result carries no test points; the real counts
                ' are filled in by the loop further down.
                pointCount = 0

                ' A row is dropped if any of these four columns is null, even though it may
                ' already have raised a class flag or a counter. For example, an as-found row with
                ' a null REPEATNO is counted and labelled "(0)", yet no Result is added for it.
                If Not IsDBNull(dbReader.Item("CODE")) _
                AndAlso Not IsDBNull(dbReader.Item("EVENTCODE")) _
                AndAlso Not IsDBNull(dbReader.Item("ASFOUND")) _
                AndAlso Not IsDBNull(dbReader.Item("REPEATNO")) Then
                    resultsTmp = New Result(
                                 RepeatStr,
                                 CType(dbReader.Item("CODE"), Integer),
                                 CType(dbReader.Item("EVENTCODE"), Integer),
                                 CType(dbReader.Item("ASFOUND"), Integer),
                                 CType(dbReader.Item("REPEATNO"), Integer),
                                 pointCount,
                                 False)
                    ' Every entry takes its tooltip from the event, not from the row.
                    resultsTmp.Tip = EventObj.Tip
                    resultsFound.Add(resultsTmp)
                End If
            End While
            ' The reader must be closed here because cmdGetTestPoints later opens its own reader
            ' on the same connection.
            dbReader.Close()

            ' Row-based averaging is used only for events whose rows had none of the class codes
            ' 2, 3 or 5.
            If _ShowAverage Then
                EventObj.ShowLongName = True
                ' jetzt noch einen Mittelungseintrag
                If Not bHasSilpings AndAlso Not bHasScales AndAlso Not bHasCheckLists Then
                    ' At least two as-found rows are needed. For example, three as-found rows and
                    ' one as-left row add only the as-found average. Averaging entries use repeat
                    ' number 0, AsFound 1 or 0, and IsAverage True.
                    If AsFoundCount > 1 Then
                        ' The label comes from EventObj.ToString, which is called after
                        ' ShowLongName has been set to True above.
                        RepeatStr = EventObj.ToString _
                                    & " - " & _uiTextAsFound & "(" & _uiTextAVG & ")"
                        Dim AvgObjTmp As Result

                        ' Because AsFoundPointCode is the repeat code, the count pass below
                        ' assigns this entry the test point count of the first as-found repeat.
                        AvgObjTmp = New Result(
                                         RepeatStr,
                                         AsFoundPointCode,
                                         EventObj.EventCode,
                                         1,
                                         0,
                                         pointCount,
                                         True)
                        AvgObjTmp.Tip = EventObj.Tip
                        resultsFound.Add(AvgObjTmp)
                    End If
                    If AsLeftCount > 1 Then
                        RepeatStr = EventObj.ToString _
                                    & " - " & _uiTextAsLeft & "(" & _uiTextAVG & ")"

                        Dim AvgObjTmp As Result

                        AvgObjTmp = New Result(
                                         RepeatStr,
                                         AsLeftPointCode,
                                         EventObj.EventCode,
                                         0,
                                         0,
                                         pointCount,
                                         True)
                        AvgObjTmp.Tip = EventObj.Tip
                        resultsFound.Add(AvgObjTmp)
                    End If
                End If
            End If

            ' Second pass: the rows of cmdGetTestPoints for each entry's RepeatCode are counted by
            ' reading them all. Each entry is then rebuilt with that count, including the
            ' averaging entries added just above.
            For Each resultsTmp In resultsFound
                cmdGetTestPoints.Connection = dataConnection.DbConnection
                cmdGetTestPoints.Parameters("CODE").Value = resultsTmp.RepeatCode
                dbReader = cmdGetTestPoints.ExecuteReader(CommandBehavior.SingleResult)

                pointCount = 0
                While dbReader.Read = True
                    pointCount += 1
                End While
                dbReader.Close()

                ' The label is copied from resultsTmp.ToString, and every other field is carried
                ' over unchanged except the new point count.
                Dim oResult As New Result(
                                     resultsTmp.ToString,
                                     resultsTmp.RepeatCode,
                                     resultsTmp.EventCode,
                                     resultsTmp.AsFound,
                                     resultsTmp.RepeatNr,
                                     pointCount,
                                     resultsTmp.IsAverage)
                ' The tooltip is taken from EventObj again, so any Tip set on the first-pass
                ' object is not carried over.
                oResult.Tip = EventObj.Tip
                RepeatList.Add(oResult)
            Next

            ' The bHasSilpings path runs after counting because its rule depends on test point
            ' totals rather than row counts. Events that only raised bHasScales or bHasCheckLists
            ' get no averaging entries at all.
            If _ShowAverage Then
                If bHasSilpings Then
                    ' The counters are reused as sums of TestPoints. For example, as-found repeats
                    ' with 1 and 0 points sum to 1, so no average is added. Even a single repeat
                    ' with 2 points sums to 2, so an average is added.
                    AsFoundCount = 0
                    AsLeftCount = 0
                    For Each resultsTmp In RepeatList
                        If resultsTmp.AsFound = 1 Then
                            AsFoundCount += resultsTmp.TestPoints
                        End If

                        If resultsTmp.AsFound = 0 Then
                            AsLeftCount += resultsTmp.TestPoints
                        End If
                    Next

                    If AsFoundCount > 1 Then
                        RepeatStr = EventObj.ToString _
                                    & " - " & _uiTextAsFound & "(" & _uiTextAVG & ")"

                        Dim AvgObjTmp As Result

                        ' Entries added here skip the counting loop, so they are given 1 as their
                        ' test point count directly. Their repeat code is still that of the first
                        ' as-found row.
                        AvgObjTmp = New Result(
                                         RepeatStr,
                                         AsFoundPointCode,
                                         EventObj.EventCode,
                                         1,
                                         0,
                                         1,
                                         True)
                        AvgObjTmp.Tip = EventObj.Tip
                        RepeatList.Add(AvgObjTmp)
                    End If

                    If AsLeftCount > 1 Then
                        ' The as-left average is built the same way, using the first as-left row's
                        ' code and AsFound 0.
                        RepeatStr = EventObj.ToString _
                                    & " - " & _uiTextAsLeft & "(" & _uiTextAVG & ")"
                        Dim AvgObjTmp As Result

                        AvgObjTmp = New Result(
                                         RepeatStr,
                                         AsLeftPointCode,
                                         EventObj.EventCode,
                                         0,
                                         0,
                                         1,
                                         True)
                        AvgObjTmp.Tip = EventObj.Tip
                        RepeatList.Add(AvgObjTmp)
                    End If
                End If
            End If

            ' ToArray with GetType(Result) produces a typed array, so the return value can be cast
            ' to Result() without copying the entries one by one.
            Return RepeatList.ToArray(GetType(Result))
        Catch ex As Exception
            ' The reader is closed only if it is still open, because it may fail either while the
            ' first reader is open or inside the counting loop.
            If dbReader IsNot Nothing AndAlso dbReader.IsClosed = False Then dbReader.Close()
            Throw New BxErrorMessageException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Joins EVENTHISTORY to FUNCHISTORY for the event and reads only the first joined row. It
    ''' returns EVENTCLASSCODE and sets the class flags and _bUserDefinedTrFuncPoints from that row.
    ''' With no row, or null columns, it returns 0 and sets the standard calibration flag.
    ''' </summary>
    Function GetEventClass(dataConnection As IDataConnection, eventcode As Integer) As Integer Implements ValleRo.IReportServices.GetEventClass
        Dim EventClass As Integer

        ' Stays at the 0-valued TrFunTypes when no row exists or TRANSFCODE is null.
        Dim TrFunType As TrFunTypes = 0

        Dim cmd As CytaTor.TalbedexDbCommand

        Dim SqlSelect As New StringBuilder

        With SqlSelect
            .Append("SELECT EVENTCLASSCODE, FUNCHISTORY.TRANSFCODE ")
            .Append("FROM EVENTHISTORY INNER JOIN FUNCHISTORY ON EVENTHISTORY.EVENTCODE = FUNCHISTORY.EVENTCODE ")
            ' The event code is concatenated into the SQL text as an integer, not passed as a
            ' parameter.
            .Append("WHERE  (EVENTHISTORY.EVENTCODE = " & eventcode & ") ")
        End With

        cmd = New CytaTor.TalbedexDbCommand(SqlSelect.ToString, dataConnection.DbConnection, Nothing)
        ' SingleRow means that when an event has several FUNCHISTORY rows, the row used is
        ' whichever the database returns first.
        Dim dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)

        If dbReader.Read Then

            If Not IsDBNull(dbReader.Item("EVENTCLASSCODE")) Then
                ' The value is assigned from Object without a cast, so the conversion to Integer
                ' happens at run time.
                EventClass = dbReader.Item("EVENTCLASSCODE")
            End If
            ' Transfercode of function
            If Not IsDBNull(dbReader.Item("TRANSFCODE")) Then
                TrFunType = CType(dbReader.Item("TRANSFCODE"), Int32)
            End If
        End If

        dbReader.Close()
        cmd.Dispose()

        ' The mapping is 2 to _bSwitch, 3 to _bScale, 5 to _bCheckList, and every other value,
        ' including 0, to _bStandardCalibration, leaving exactly one flag true.
        ' GetEventClassByRepeatCode and SetEventClass repeat this mapping, so all three must
        ' change together.
        If EventClass = 2 Then
            _bSwitch = True
            _bScale = False
            _bCheckList = False
            _bStandardCalibration = False
        ElseIf EventClass = 3 Then
            _bSwitch = False
            _bScale = True
            _bCheckList = False
            _bStandardCalibration = False
        ElseIf EventClass = 5 Then
            _bSwitch = False
            _bScale = False
            _bCheckList = True
            _bStandardCalibration = False
        Else
            _bSwitch = False
            _bScale = False
            _bCheckList = False
            _bStandardCalibration = True
        End If

        ' Only this method writes _bUserDefinedTrFuncPoints; the other class lookups in this file
        ' leave it as it was.
        If TrFunType = TrFunTypes.UserDefined Then
            _bUserDefinedTrFuncPoints = True
        Else
            _bUserDefinedTrFuncPoints = False
        End If

        Return EventClass
    End Function

    ''' <summary>
    ''' Reads TRANSFCODE of one FUNC row by function code and returns it as TrFunTypes, or the 0
    ''' value when there is no row or the column is null. Unlike GetEventClass, it changes no
    ''' fields.
    ''' </summary>
    Function GetCurTransferFunction(dataConnection As IDataConnection, funcCode As Integer) As Constants.TrFunTypes
        Dim cmd As CytaTor.TalbedexDbCommand
        Dim SqlSelect As New StringBuilder
        Dim TrFunType As TrFunTypes = 0

        With SqlSelect
            .Append("SELECT  FUNC.TRANSFCODE FROM FUNC ")
            .Append("WHERE  (FUNC.FUNCCODE = " & funcCode & ") ")
        End With

        cmd = New CytaTor.TalbedexDbCommand(SqlSelect.ToString, dataConnection.DbConnection, Nothing)
        Dim dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)

        If dbReader.Read Then
            If Not IsDBNull(dbReader.Item("TRANSFCODE")) Then
                TrFunType = CType(dbReader.Item("TRANSFCODE"), Int32)
            End If
        End If

        dbReader.Close()
        cmd.Dispose()

        Return TrFunType
    End Function

    ''' <summary>
    ''' Looks up the class through the shared cmdGetEventClass by repeat code, sets the same four
    ''' flags and returns the code. Any failure is swallowed and falls back to the standard
    ''' calibration flags.
    ''' </summary>
    Function GetEventClassByRepeatCode(dataConnection As IDataConnection, repeatCode As Integer) As Integer Implements ValleRo.IReportServices.GetEventClassByRepeatCode
        Try
            ' The shared command is rebound to the caller's connection before each use, because
            ' other calls may have bound it elsewhere.
            cmdGetEventClass.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetEventClass.Parameters("CODE").Value = repeatCode
            Dim EventClass As Integer = CType(cmdGetEventClass.ExecuteScalar, Integer)

            If EventClass = 2 Then
                _bSwitch = True
                _bScale = False
                _bCheckList = False
                _bStandardCalibration = False
            ElseIf EventClass = 3 Then
                _bSwitch = False
                _bScale = True
                _bCheckList = False
                _bStandardCalibration = False
            ElseIf EventClass = 5 Then
                _bSwitch = False
                _bScale = False
                _bCheckList = True
                _bStandardCalibration = False
            Else
                _bSwitch = False
                _bScale = False
                _bCheckList = False
                _bStandardCalibration = True
            End If
            Return EventClass
        Catch
            _bSwitch = False
            _bScale = False
            _bCheckList = False
            _bStandardCalibration = True

            Return 1
        End Try
    End Function

    ''' <summary>
    ''' A repeatCode below 1, such as 0 or -1, selects the lookup by function code; otherwise the
    ''' repeat code is used. Only the class flags are set, nothing is returned, and any failure
    ''' selects standard calibration.
    ''' </summary>
    Private Sub SetEventClass(dataConnection As IDataConnection, repeatCode As Integer, funcCode As Integer)
        Try
            Dim EventClass As Integer

            If repeatCode < 1 Then

                cmdGetEventClassFromFuncCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetEventClassFromFuncCode.Parameters("FUNCCODE").Value = funcCode
                EventClass = CType(cmdGetEventClassFromFuncCode.ExecuteScalar, Integer)

                If EventClass = 2 Then
                    _bSwitch = True
                    _bScale = False
                    _bCheckList = False
                    _bStandardCalibration = False
                ElseIf EventClass = 3 Then
                    _bSwitch = False
                    _bScale = True
                    _bCheckList = False
                    _bStandardCalibration = False
                ElseIf EventClass = 5 Then
                    _bSwitch = False
                    _bScale = False
                    _bCheckList = True
                    _bStandardCalibration = False
                Else
                    _bSwitch = False
                    _bScale = False
                    _bCheckList = False
                    _bStandardCalibration = True
                End If
            Else
                cmdGetEventClass.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetEventClass.Parameters("CODE").Value = repeatCode
                EventClass = CType(cmdGetEventClass.ExecuteScalar, Integer)

                If EventClass = 2 Then
                    _bSwitch = True
                    _bScale = False
                    _bCheckList = False
                    _bStandardCalibration = False
                ElseIf EventClass = 3 Then
                    _bSwitch = False
                    _bScale = True
                    _bCheckList = False
                    _bStandardCalibration = False
                ElseIf EventClass = 5 Then
                    _bSwitch = False
                    _bScale = False
                    _bCheckList = True
                    _bStandardCalibration = False
                Else
                    _bSwitch = False
                    _bScale = False
                    _bCheckList = False
                    _bStandardCalibration = True
                End If
            End If
        Catch
            _bSwitch = False
            _bScale = False
            _bCheckList = False
            _bStandardCalibration = True
        End Try
    End Sub

    Private Function ReadFieldsFromDataset(
                ByVal TableName As String,
                ByVal dbReader As IDataReader,
                ByVal bDummy As Boolean,
                ByVal excludeArray As ArrayList) As ArrayList

        ' With addDocumentLinks False, every column not named in excludeArray becomes an entry,
        ' whatever the table name.
        Return ReadFieldsFromDataset(
               TableName,
               dbReader,
               bDummy,
               excludeArray,
               False, Nothing)

    End Function

    ''' <summary>
    ''' Reads at most one row and closes the reader before returning. Each entry stores the number
    ''' of non-excluded columns. When addDocumentLinks is True, only the three listed table names
    ''' produce entries, and any other name yields an empty list.
    ''' </summary>
    Private Function ReadFieldsFromDataset(
            ByVal TableName As String,
            ByVal dbReader As IDataReader,
            ByVal bDummy As Boolean,
            ByVal excludeArray As ArrayList,
            ByVal addDocumentLinks As Boolean,
            ByVal dataConnection As IDataConnection) As ArrayList

        Dim iIndex As Integer = 0
        Dim RecList As New ArrayList

        Dim arrayCount As Integer
        Dim obj As RecordObj

        'Write data
        If dbReader.Read = True Then
            ' The first pass counts the kept columns. For example, five columns with two excluded
            ' give arrayCount 3, and each of the three entries receives 3.
            arrayCount = 0
            While iIndex < dbReader.FieldCount
                ' Exclusion compares column names with excludeArray items through
                ' ArrayList.Contains, so the names must match exactly, including case.
                If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                    arrayCount = arrayCount + 1
                End If
                iIndex = iIndex + 1
            End While
            iIndex = 0
            While iIndex < dbReader.FieldCount

                If addDocumentLinks Then
                    If TableName = "Calibration.Calibration_Points_in_Colums.Switches" Then
                        If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                            obj = New RecordObj(
                                  TableName,
                                  dbReader.GetName(iIndex),
                                  dbReader.GetFieldType(iIndex),
                                  dbReader.GetValue(iIndex),
                                  arrayCount)

                            RecList.Add(obj)

                        End If
                    ElseIf TableName = "Calibration.Calibration_Points_in_Colums.Process_Instruments" Then
                        If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                            obj = New RecordObj(TableName, dbReader.GetName(iIndex),
                                                    dbReader.GetFieldType(iIndex),
                                                    dbReader.GetValue(iIndex),
                                                    arrayCount)
                            RecList.Add(obj)
                        End If
                    ElseIf TableName = "Calibration.Calibration_Points_in_Colums.Check_Lists" Then
                        If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                            obj = New RecordObj(TableName, dbReader.GetName(iIndex),
                                                dbReader.GetFieldType(iIndex),
                                                dbReader.GetValue(iIndex),
                                                arrayCount)
                            RecList.Add(obj)
                        End If
                    End If
                Else
                    ' Each kept column becomes an entry holding its name, its field type and the
                    ' current row's value.
                    If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                        obj = New RecordObj(TableName, dbReader.GetName(iIndex),
                                                dbReader.GetFieldType(iIndex),
                                                dbReader.GetValue(iIndex),
                                                arrayCount)
                        RecList.Add(obj)
                    End If
                End If

                iIndex = iIndex + 1
            End While
        Else  'this is for the insert:
            ' With no row, the same entries are built with an empty string as the value. The
            ' column names and types are still available, which keeps the field layout for an
            ' insert.
            arrayCount = 0
            While iIndex < dbReader.FieldCount
                If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                    arrayCount = arrayCount + 1
                End If
                iIndex = iIndex + 1
            End While
            iIndex = 0
            While iIndex < dbReader.FieldCount

                If addDocumentLinks Then
                    If TableName = "Calibration.Calibration_Points_in_Colums.Switches" Then
                        If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                            Dim value As String = ""
                            obj = New RecordObj(
                                  TableName,
                                  dbReader.GetName(iIndex),
                                  dbReader.GetFieldType(iIndex),
                                  value,
                                  arrayCount)

                            RecList.Add(obj)

                        End If
                    ElseIf TableName = "Calibration.Calibration_Points_in_Colums.Process_Instruments" Then
                        If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                            Dim value As String = ""
                            obj = New RecordObj(TableName, dbReader.GetName(iIndex),
                                                    dbReader.GetFieldType(iIndex),
                                                    value,
                                                    arrayCount)
                            RecList.Add(obj)
                        End If
                    ElseIf TableName = "Calibration.Calibration_Points_in_Colums.Check_Lists" Then
                        If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                            Dim value As String = ""
                            obj = New RecordObj(TableName, dbReader.GetName(iIndex),
                                                dbReader.GetFieldType(iIndex),
                                                value,
                                                arrayCount)
                            RecList.Add(obj)
                        End If
                    End If
                Else
                    If excludeArray.Contains(dbReader.GetName(iIndex)) = False Then
                        Dim value As String = ""
                        obj = New RecordObj(TableName, dbReader.GetName(iIndex),
                                                dbReader.GetFieldType(iIndex),
                                                value,
                                                arrayCount)
                        RecList.Add(obj)
                    End If
                End If

                iIndex = iIndex + 1
            End While
        End If

        ' The caller's reader is always closed here, so it cannot be read further after this call.
        dbReader.Close()

        Return RecList
    End Function

    ''' <summary>
    ''' Produces a PLANTSTRUCTURE and a PLANTSTRUCTUREDESCRIPTION entry, each with count 1. Both
    ''' hold the friendly path and description when the row has a PLANTCODE, and empty strings
    ''' otherwise. Errors are swallowed, so the list may hold fewer entries.
    ''' </summary>
    Private Function GetPlantStructure(
                ByVal TableName As String,
                ByVal sPlantSeparator As String,
                ByVal dbReader As IDataReader,
                ByVal iConnection As IDbConnection) As ArrayList


        Dim RecList As New ArrayList
        Dim obj As RecordObj
        Dim value As String = ""
        Dim value2 As String = ""
        Dim iPlantCode As Integer

        Try
            If dbReader.Read() Then
                If dbReader.Item("PLANTCODE") IsNot DBNull.Value Then
                    iPlantCode = CType(dbReader.Item("PLANTCODE"), Integer)
                    ' The reader is closed before the two friendly-name lookups run on
                    ' iConnection, so it is no longer open while they query.
                    dbReader.Close()
                    value = GetFriendlyPathForPlant(iPlantCode, sPlantSeparator, iConnection)
                    ' The field type comes from value.GetType(), which is String because both
                    ' lookups return strings.
                    obj = New RecordObj(TableName,
                        "PLANTSTRUCTURE",
                        value.GetType(),
                        value,
                        1)

                    RecList.Add(obj)

                    value2 = GetFriendlyDescriptionForPlant(iPlantCode, sPlantSeparator, iConnection)
                    obj = New RecordObj(TableName, "PLANTSTRUCTUREDESCRIPTION",
                    value2.GetType(),
                    value2,
                    1)

                    RecList.Add(obj)
                Else
                    ' Null PLANTCODE still yields both entries. This works because value and
                    ' value2 start as empty strings, so their GetType calls do not fail.
                    obj = New RecordObj(TableName,
                        "PLANTSTRUCTURE",
                        value.GetType(),
                        "",
                        1)

                    RecList.Add(obj)

                    obj = New RecordObj(TableName, "PLANTSTRUCTUREDESCRIPTION",
                    value2.GetType(),
                    "",
                    1)

                    RecList.Add(obj)
                End If

            Else
                obj = New RecordObj(TableName,
                          "PLANTSTRUCTURE",
                          value.GetType(),
                          "",
                          1)

                RecList.Add(obj)

                obj = New RecordObj(TableName, "PLANTSTRUCTUREDESCRIPTION",
                value2.GetType(),
                "",
                1)

                RecList.Add(obj)
            End If

            If dbReader.IsClosed = False Then
                dbReader.Close()
            End If

        Catch
            ' Any exception is swallowed after closing the reader, and the entries added before
            ' the failure are still returned.
            If dbReader.IsClosed = False Then
                dbReader.Close()
            End If
        End Try

        Return RecList
    End Function

End Class
