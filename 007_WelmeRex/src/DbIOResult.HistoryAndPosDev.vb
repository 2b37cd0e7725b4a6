' Reads calibration history for a set of event codes and writes a new position and device pair,
' with their functions, procedures and joint link, inside a caller's transaction. The four Select
' methods each build one SELECT string, add an OR chain of event-code filters, fill a fresh
' DataSet through an OleDbDataAdapter and return it. AddPosDev inserts the position side first,
' then the device side, then the joint row, and finally reads the joint back to decide its result.
' JointExist reuses that joint lookup to choose which function code stands for an event.
Imports ValtaRa
Imports System.Data
Imports System.Data.SqlClient
Imports PrivoTia
Imports AldeNex
Imports System.Data.OleDb
Imports TalbedexLang
Imports BwDbCache
Imports System.Text

Partial Public Class DbIOResult
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Select all eventhistory rows eventlist
    ''' </summary>
    ''' <param name="eventList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SelectAllEventHistory(ByVal eventList As ArrayList, ByVal connection As IDbConnection) As DataSet
        ' The SQL is built as text, so the caller's IDbConnection must really be an
        ' OleDbConnection, because it is cast to one before the adapter is created.
        Dim selectString As StringBuilder = New StringBuilder
        Dim adapter As OleDbDataAdapter
        Dim event_code As Integer
        Dim i As Integer = 0
        Dim ds As DataSet

        With selectString
            .Append("SELECT EVENTHISTORY.* FROM EVENTHISTORY ")

            ' Each list element is converted to Integer as it is read. The first code opens the
            ' WHERE clause and every later code adds an OR, so {5, 9} gives "WHERE EVENTCODE = 5
            ' OR EVENTCODE = 9". An empty list adds no WHERE, so the whole table is returned.
            For Each event_code In eventList
                If i = 0 Then
                    .Append("WHERE EVENTCODE = " + event_code.ToString())
                Else
                    .Append(" OR EVENTCODE = " + event_code.ToString())
                End If

                i += 1
            Next
        End With

        ds = New DataSet()
        ' Fill runs the query on the caller's connection and puts the rows into a single table in
        ' the new DataSet. The adapter is disposed at once, but the connection stays owned by the
        ' caller.
        adapter = New OleDbDataAdapter(selectString.ToString(), CType(connection, OleDbConnection))
        adapter.Fill(ds)
        adapter.Dispose()

        Return ds
    End Function

    ''' <summary>
    ''' Select all entityhistory rows with events in eventlist
    ''' </summary>
    ''' <param name="eventList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SelectAllEntitiesHistory(ByVal eventList As ArrayList, ByVal connection As IDbConnection) As DataSet
        Dim selectString As StringBuilder = New StringBuilder
        Dim adapter As OleDbDataAdapter
        Dim event_code As Integer
        Dim i As Integer = 0
        Dim ds As DataSet

        With selectString
            ' SENSORTYPE is joined twice, once under the alias EXTSENSORTYPE, so the second set of
            ' sensor columns is renamed with an EXT prefix. Without those aliases they would clash
            ' with the main sensor type's column names.
            .Append("SELECT ENTITYHISTORY.STYPECODE AS SNSRTYPE, SENSORTYPE.SENSORFAMILYCODE AS SNSRFAMILY, SENSORTYPE.VALUE, ")
            .Append("SENSORTYPE.R0, SENSORTYPE.A, SENSORTYPE.B, SENSORTYPE.C, SENSORTYPE.LOWLIMIT, SENSORTYPE.HIGHLIMIT, SENSORTYPE.DISPLAYRESOLUTION, ")
            .Append("ENTITYHISTORY.EXTSTYPECODE AS EXTSNSRTYPE, EXTSENSORTYPE.SENSORFAMILYCODE AS EXTSNSRFAMILY,  EXTSENSORTYPE.VALUE AS EXTVALUE, ")
            .Append("EXTSENSORTYPE.R0 AS EXTR0, EXTSENSORTYPE.A AS EXTA, EXTSENSORTYPE.B AS EXTB, EXTSENSORTYPE.C AS EXTC, ")
            .Append("EXTSENSORTYPE.LOWLIMIT AS EXTLOWLIMIT, EXTSENSORTYPE.HIGHLIMIT AS EXTHIGHLIMIT,EXTSENSORTYPE.DISPLAYRESOLUTION AS EXTDISPLAYRESOLUTION, ")
            .Append("ENTITYHISTORY.RJMODECODE AS RJMODE, ")
            .Append("FUNCHISTORY.SWSETPOINT, FUNCHISTORY.SWRESETPOINT, FUNCHISTORY.SWSETACTION, MEASUNIT.SIUNIT, ENTITYHISTORY.* ")
            .Append("FROM ENTITYHISTORY ")
            ' All four joins are LEFT OUTER, so an entity history row is kept even when its unit,
            ' function history or either sensor type has no match. The joined columns are then
            ' null.
            .Append("LEFT OUTER JOIN MEASUNIT ON ENTITYHISTORY.RANGEUNITCODE = MEASUNIT.CODE ")
            .Append("LEFT OUTER JOIN FUNCHISTORY ON ENTITYHISTORY.EVENTCODE = FUNCHISTORY.EVENTCODE ")
            .Append("LEFT OUTER JOIN SENSORTYPE EXTSENSORTYPE ON ENTITYHISTORY.EXTSTYPECODE = EXTSENSORTYPE.CODE ")
            .Append("LEFT OUTER JOIN SENSORTYPE ON ENTITYHISTORY.STYPECODE = SENSORTYPE.CODE ")

            ' This is the same OR chain as in SelectAllEventHistory, but qualified with
            ' ENTITYHISTORY, because EVENTCODE also exists in the joined FUNCHISTORY table.
            For Each event_code In eventList
                If i = 0 Then
                    .Append("WHERE ENTITYHISTORY.EVENTCODE = " + event_code.ToString())
                Else
                    .Append(" OR ENTITYHISTORY.EVENTCODE = " + event_code.ToString())
                End If

                i += 1
            Next

            ' The leading space is needed because the last condition ends without one. The ORDER
            ' BY is still added when the list is empty, so the unfiltered rows come back sorted by
            ' role code.
            .Append(" ORDER BY ENTITYHISTORY.ENTITYROLECODE")
        End With

        ds = New DataSet()
        adapter = New OleDbDataAdapter(selectString.ToString(), CType(connection, OleDbConnection))
        adapter.Fill(ds)
        adapter.Dispose()

        Return ds
    End Function

    ''' <summary>
    ''' Select all funchistory rows with events in eventlist
    ''' </summary>
    ''' <param name="eventList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SelectAllFuncHistory(ByVal eventList As ArrayList, ByVal connection As IDbConnection) As DataSet
        Dim selectString As StringBuilder = New StringBuilder
        Dim adapter As OleDbDataAdapter
        Dim event_code As Integer
        Dim i As Integer = 0
        Dim ds As DataSet

        With selectString
            ' DEVICEHISTORY.DEVID is returned twice, as DEVID and as POSDEVID. TEMPLATE is a
            ' constant 0 on every row. DEVFUNCCODE comes back under the alias DEVFUNCODE, so
            ' readers of this DataSet must use these aliases.
            .Append("SELECT EVENTHISTORY.POSCODE, FUNCHISTORY.EVENTCODE, FUNCHISTORY.CHANNELNUMBER, FUNCHISTORY.NAME, FUNCHISTORY.ABBREVIATION, FUNCHISTORY.LASTMODIFYTIME, ")
            .Append("FUNCHISTORY.TRANSFCODE, FUNCHISTORY.POLYDEGREECODE, CALPROCEDUREHISTORY.REFERENCESIDECODE, FUNCHISTORY.SWSETPOINT, FUNCHISTORY.SWSETACTION, FUNCHISTORY.SWRESETPOINT, ")
            .Append("FUNCHISTORY.SWDEADBAND, FUNCHISTORY.INITCCNT, FUNCHISTORY.CALCNT, FUNCHISTORY.NOTE, ")
            .Append("FUNCHISTORY.UFTEXT1, FUNCHISTORY.UFTEXT2, FUNCHISTORY.UFTEXT3, FUNCHISTORY.UFTEXT4, FUNCHISTORY.UFTEXT5, ")
            .Append("FUNCHISTORY.UFBOOLEAN1, FUNCHISTORY.UFBOOLEAN2, FUNCHISTORY.UFBOOLEAN3, FUNCHISTORY.UFBOOLEAN4, FUNCHISTORY.UFBOOLEAN5, ")
            .Append("FUNCHISTORY.REPEATABILITYFORMULACODE, EVENTHISTORY.DEVFUNCCODE DEVFUNCODE, EVENTHISTORY.POSFUNCCODE, EVENTHISTORY.DEVCODE, ")
            .Append("DEVICEHISTORY.DEVID, DEVICEHISTORY.DEVID POSDEVID, POSITIONHISTORY.POSID, CALPROCEDUREHISTORY.ERRORTYPECODE, ")
            .Append("EVENTHISTORY.MAINTCODE, EVENTHISTORY.MODRNGCODE, EVENTHISTORY.EVENTCLASSCODE, EVENTHISTORY.EVENTTIME, EVENTHISTORY.SHOWDATEONLY, EVENTHISTORY.CALMODULECODE, ")
            .Append("EVENTHISTORY.ISVALIDEVENT, EVENTHISTORY.JOINTSTATUS, EVENTHISTORY.JOINTTIME, EVENTHISTORY.CERTIFICATENO, EVENTHISTORY.XMLTAG, 0 AS TEMPLATE, EVENTHISTORY.ROUNDAWAYFROMZERO ")
            .Append("FROM EVENTHISTORY ")
            ' The INNER JOIN drops any event that has no FUNCHISTORY row. The procedure, position
            ' and device history joins are outer, so their columns may be null.
            .Append("INNER JOIN FUNCHISTORY ON EVENTHISTORY.EVENTCODE = FUNCHISTORY.EVENTCODE ")
            .Append("LEFT OUTER JOIN CALPROCEDUREHISTORY ON EVENTHISTORY.EVENTCODE = CALPROCEDUREHISTORY.EVENTCODE ")
            .Append("LEFT OUTER JOIN POSITIONHISTORY ON EVENTHISTORY.EVENTCODE = POSITIONHISTORY.EVENTCODE ")
            .Append("LEFT OUTER JOIN DEVICEHISTORY ON EVENTHISTORY.EVENTCODE = DEVICEHISTORY.EVENTCODE ")

            ' The filter is on FUNCHISTORY.EVENTCODE, which equals EVENTHISTORY.EVENTCODE through
            ' the inner join. With an empty list there is no WHERE, and every event that has
            ' function history is returned.
            For Each event_code In eventList
                If i = 0 Then
                    .Append("WHERE FUNCHISTORY.EVENTCODE = " + event_code.ToString())
                Else
                    .Append(" OR FUNCHISTORY.EVENTCODE = " + event_code.ToString())
                End If

                i += 1
            Next
        End With

        ds = New DataSet()
        adapter = New OleDbDataAdapter(selectString.ToString(), CType(connection, OleDbConnection))
        adapter.Fill(ds)
        adapter.Dispose()

        Return ds
    End Function

    ''' <summary>
    ''' Select all calprocedurehistory rows with events in eventlist
    ''' </summary>
    ''' <param name="eventList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SelectAllProcedureHistory(ByVal eventList As ArrayList, ByVal connection As IDbConnection) As DataSet
        Dim selectString As StringBuilder = New StringBuilder
        Dim adapter As OleDbDataAdapter
        Dim event_code As Integer
        Dim i As Integer = 0
        Dim ds As DataSet

        With selectString
            ' Every returned row carries the constant -999 in a CODE column, along with the delay
            ' unit's quantity code and the assigned person's name. Those two come from outer
            ' joins, so they are null when there is no match.
            .Append("SELECT CALPROCEDUREHISTORY.*, - 999 AS CODE, MEASUNIT.QUANTITYCODE AS DELAYQTYCODE, PERSON.NAME AS ASSIGNEDPERSONNAME ")
            .Append("FROM CALPROCEDUREHISTORY ")
            .Append("LEFT OUTER JOIN PERSON ON CALPROCEDUREHISTORY.ASSIGNEDTOCODE = PERSON.CODE ")
            .Append("LEFT OUTER JOIN MEASUNIT ON CALPROCEDUREHISTORY.DELAYUNITCODE = MEASUNIT.CODE ")

            For Each event_code In eventList
                If i = 0 Then
                    .Append("WHERE CALPROCEDUREHISTORY.EVENTCODE = " + event_code.ToString())
                Else
                    .Append(" OR CALPROCEDUREHISTORY.EVENTCODE = " + event_code.ToString())
                End If

                i += 1
            Next
        End With

        ds = New DataSet()
        adapter = New OleDbDataAdapter(selectString.ToString(), CType(connection, OleDbConnection))
        adapter.Fill(ds)
        adapter.Dispose()

        Return ds
    End Function

    ''' <summary>
    ''' Insert into position(if not entered) and device and instrument aka JOINT table <br/>
    ''' The saveSource is not used anymore (August 2014) so dont use it when executing this method.
    ''' </summary>
    ''' <returns>TRUE if function is joint, FALSE if not</returns>
    ''' <history>
    ''' Removed Plantcode August 2014
    ''' </history>
    Public Function AddPosDev(ByVal saveSource As Constants.SaveSources, _
                              ByVal eventResult As EventResult, _
                              ByVal sPlantSeparator As Char, _
                              ByRef sNewManufModel As Object, _
                              ByRef NewMeasUnits As ArrayList, _
                              ByVal connection As IDbConnection, _
                              ByVal transaction As IDbTransaction, _
                              ByVal CalInfo As GetDefaultCalibrationInfo) As Boolean
        'insert into position and device tables

        Dim nPosCode As Integer
        ' The position side runs only when PositionID is non-empty. It rejects an existing ID
        ' before inserting anything, then inserts the position, its function (flag True) and that
        ' function's procedure. All of this runs on the caller's transaction.
        Dim nInsertedPosFuncCode As Integer
        If Not eventResult.InstruFunction.PositionID.Length = 0 Then

            'check that pos id does not already exist
            If Not _dbIOPosition.GetPosCode(eventResult.InstruFunction.PositionID, connection, transaction) = 0 Then
                ' Rows already written on this transaction are not undone here. The caller must
                ' roll back when this exception propagates.
                Throw New System.Exception(LangMan.GetDialogText("ErrorAddingPosition", _
                                                                    "Error adding Position to database. Position ID (%1) already exists, please rename and try again!", _
                                                                    eventResult.InstruFunction.PositionID))
            End If

            ' nPosCode and nInsertedPosFuncCode are set only in this branch. They are read later
            ' only under the same non-empty PositionID test.
            nPosCode = _dbIOPosition.InsertPosition(eventResult.InstruFunction, sPlantSeparator, connection, transaction)

            nInsertedPosFuncCode = _dbioInstrument.InsertFunction(eventResult.InstruFunction, nPosCode, True, _
                                                                    NewMeasUnits, _
                                                                    connection, transaction, CalInfo)

            _dbIOCalProcedure.InsertProcedure(saveSource, eventResult.CalnProcedure, nInsertedPosFuncCode, connection, transaction, CalInfo, Nothing)

        End If

        'insert into device
        'check whether adding device or position, based on whether position is empty-string
        Dim nDevCode As Integer
        Dim nInsertedDevFuncCode As Integer
        Dim sTemp As String
        ' The device step always runs. When DeviceID is empty, the PositionID is used as the
        ' device ID. For example, PositionID "P1" with DeviceID "" looks up and inserts a device
        ' under "P1".
        If Not eventResult.InstruFunction.DeviceID.Length = 0 Then
            sTemp = eventResult.InstruFunction.DeviceID
        Else
            sTemp = eventResult.InstruFunction.PositionID
        End If

        ' A non-zero code means the ID is already taken. The message reports whichever ID was
        ' actually checked, so it names the position ID when the device ID was empty.
        If Not _dbIODevice.GetDevCode(sTemp, connection, transaction) = 0 Then
            If Not eventResult.InstruFunction.DeviceID.Length = 0 Then
                Throw New System.Exception(LangMan.GetDialogText("ErrorAddingDevice", _
                                                                    "Error adding Device to database. Device ID (%1) already exists, please rename and try again!", _
                                                                    eventResult.InstruFunction.DeviceID))
            Else
                Throw New System.Exception(LangMan.GetDialogText("ErrorAddingDevice", _
                                                                    "Error adding Device to database. Device ID (%1) already exists, please rename and try again!", _
                                                                    eventResult.InstruFunction.PositionID))
            End If
        End If

        ' sNewManufModel is passed ByRef, so InsertDevice may hand a new manufacturer or model
        ' back to the caller. NewMeasUnits likewise collects units created by both InsertFunction
        ' calls.
        nDevCode = _dbIODevice.InsertDevice(eventResult.InstruFunction, sNewManufModel, connection, transaction)

        ' The False flag marks this function as belonging to the device. The position's function
        ' was inserted with True.
        nInsertedDevFuncCode = _dbioInstrument.InsertFunction(eventResult.InstruFunction, nDevCode, False, _
                                                                NewMeasUnits, _
                                                                connection, transaction, CalInfo)

        _dbIOCalProcedure.InsertProcedure(saveSource, eventResult.CalnProcedure, nInsertedDevFuncCode, connection, transaction, CalInfo, Nothing)

        'link instrument with device and position
        If Not eventResult.InstruFunction.PositionID.Length = 0 Then
            ' cmdInsertJoint keeps its parameter collection from earlier calls, so it is cleared
            ' and given this call's connection and transaction before each use. The joint row
            ' links the position and device codes with their function codes, stamped with the
            ' current time and status 1.
            Helpers.ClearParameters(cmdInsertJoint.Parameters)

            With cmdInsertJoint
                .Connection = CType(connection, OleDb.OleDbConnection)
                .Transaction = CType(transaction, OleDb.OleDbTransaction)

                .Parameters("POSCODE").Value = nPosCode
                .Parameters("POSFUNCCODE").Value = nInsertedPosFuncCode
                .Parameters("DEVCODE").Value = nDevCode
                .Parameters("DEVFUNCCODE").Value = nInsertedDevFuncCode
                .Parameters("JOINTTIME").Value = Now
                .Parameters("JOINTSTATUS").Value = 1 ' jointstatus = completed

                .ExecuteNonQuery()
            End With
        End If

        'update dev_pos tables in app DB so it contains current data
        Dim JointInfo As ValtaRa.JointInfo
        ' The joint is read back on the same transaction, so it can see the rows inserted above
        ' before they are committed.
        JointInfo = _dbioInstrument.GetJointInfo(eventResult.InstruFunction.DeviceID, eventResult.InstruFunction.PositionID, eventResult.InstruFunction.ChannelNumber, connection, transaction)

        ' When no joint is found, this returns False without applying any accessibility
        ' inheritance.
        If IsNothing(JointInfo) Then
            'function is not joint
            Return False
        End If

        ' Inheritance uses the codes from the lookup, not the local variables, so it works on the
        ' joint as stored.
        _dbioInstrument.InheritDevicePositionAccessibility(JointInfo.PosCode, JointInfo.DevCode, connection, transaction)

        'function is joint
        Return True

    End Function

    ''' <summary>
    ''' Returns 0 if function is Nonjoint or Controller position unit <br/>
    ''' If joint the DevFuncCode or PosFuncCode will be returned.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function JointExist(ByVal eventResult As EventResult, ByVal connection As IDbConnection) As Integer

        ' The lookup runs with no transaction, so it sees only data visible outside any open
        ' transaction of the caller.
        Dim jointInfo As ValtaRa.JointInfo

        'get joint info
        jointInfo = _dbioInstrument.GetJointInfo(eventResult.InstruFunction.DeviceID, eventResult.InstruFunction.PositionID, eventResult.InstruFunction.ChannelNumber, connection, Nothing)
        ' For example, if the lookup returns PosCode 0 and DevFuncCode 42, the result is 42. If
        ' PosCode is non-zero, the position's function code is returned instead, and 0 means no
        ' joint was found.
        If IsNothing(jointInfo) Then
            'function is not joint
            Return 0
        End If

        If jointInfo.PosCode = 0 Then
            'element is nonjoint or CPU module in CS3000 system, use DevFunc code
            Return jointInfo.DevFuncCode
        Else
            'element is joint, use PosFunc code
            Return jointInfo.PosFuncCode
        End If
    End Function

    ''' <summary>
    ''' Removes the milisecond from the timespan
    ''' </summary>
    Private Function GetTimespanWithoutMs(span As TimeSpan) As TimeSpan

        ' The Days, Hours, Minutes and Seconds parts are rebuilt into a new span, which drops any
        ' fraction of a second. For example, 1.02:03:04.567 becomes 1.02:03:04.
        Try
            Return New TimeSpan(span.Days, span.Hours, span.Minutes, span.Seconds)
        Catch ex As Exception
            span = TimeSpan.MinValue
            Return New TimeSpan(span.Days, span.Hours, span.Minutes, span.Seconds)
        End Try

    End Function

End Class
