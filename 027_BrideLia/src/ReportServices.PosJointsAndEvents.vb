#Region " Imports statements "
Imports ValleRo
Imports ValtaRa
Imports SelsaRel
Imports System.Data.OleDb
#End Region

Partial Public Class ReportServices
	Inherits System.ComponentModel.Component
	Implements ValleRo.iReportServices

#Region "Variabels"

#End Region


	Private Sub InitShowAllReferenceDates(ByVal dataConnection As ValleRo.iDataConnection)
		Dim dbReader As System.Data.IDataReader = Nothing
		Dim dbCmd As CytaTor.TalbedexDbCommand = Nothing

		' initialize
		_bShowAllReferenceDates = False

		Try
			dbCmd = New CytaTor.TalbedexDbCommand("SELECT SHOWALLREFERENCEDATES FROM REPORTSETTING", dataConnection.DbConnection, Nothing)
			' SingleRow means only the first REPORTSETTING row is considered.
			dbReader = dbCmd.ExecuteReader(CommandBehavior.SingleRow)
			If dbReader.Read Then

				' Property SHOWALLREFERENCEDATES 
				If Not IsDBNull(dbReader("SHOWALLREFERENCEDATES")) AndAlso CInt(dbReader("SHOWALLREFERENCEDATES")) = 1 Then
					_bShowAllReferenceDates = True
				Else
					_bShowAllReferenceDates = False
				End If

			End If
			dbReader.Close()
			dbCmd.Dispose()
		Catch
			_bShowAllReferenceDates = False
		Finally
			If Not dbReader Is Nothing Then
				dbReader.Close()
			End If
			If Not dbCmd Is Nothing Then
				dbCmd.Dispose()
			End If
		End Try

	End Sub

	Public Sub ClearCache() Implements iReportServices.ClearCache

		' The command is created with empty text only to reach removeAllCachedResultsRow.
		' Nothing is executed.
		Dim dbCom As New CytaTor.TalbedexDbCommand("")
		dbCom.removeAllCachedResultsRow()

	End Sub

	Public Function GetPosJointByFuncCode(ByVal dataConnection As iDataConnection, ByVal PosFuncCode As Integer) As BxData.JointObj Implements iReportServices.GetPosJointByFuncCode

		Dim dbReader As System.Data.IDataReader = Nothing
		Dim Joint As BxData.JointObj
		Dim PosCode As Integer
		Dim DevCode As Integer
		Dim DevFuncCode As Integer

		Try

			' Initialise the OleDbCommand objects.
			cmdSelectJointByPosFuncCode.Connection = dataConnection.DbConnection
			' set Parameter
			cmdSelectJointByPosFuncCode.Parameters.Item("POSFUNCCODE").Value = PosFuncCode
			'Start Select
			dbReader = cmdSelectJointByPosFuncCode.ExecuteReader(CommandBehavior.SingleResult)

			If dbReader.Read Then

				' fetch PosCode 
				If Not IsDBNull(dbReader("POSCODE")) Then
					PosCode = CInt(dbReader("POSCODE"))
				Else
					PosCode = 0
				End If
				' fetch DevCode 
				If Not IsDBNull(dbReader("DEVCODE")) Then
					DevCode = CInt(dbReader("DEVCODE"))
				Else
					DevCode = 0
				End If
				' fetch DevFuncCode 
				If Not IsDBNull(dbReader("DEVFUNCCODE")) Then
					DevFuncCode = CInt(dbReader("DEVFUNCCODE"))
				Else
					DevFuncCode = 0
				End If

			End If
			dbReader.Close()

			' if PosCode is not stored in the table JOINT test if there is a corresponding record in the POS table
			If PosCode = 0 Then
				' Initialise the OleDbCommand objects.
				cmdSelectPosByFuncCode.Connection = dataConnection.DbConnection
				' set Parameter
				cmdSelectPosByFuncCode.Parameters.Item("FUNCCODE").Value = PosFuncCode
				'Start Select
				dbReader = cmdSelectPosByFuncCode.ExecuteReader(CommandBehavior.SingleResult)

				If dbReader.Read Then

					' fetch PosCode 
					If Not IsDBNull(dbReader("POSCODE")) Then
						PosCode = CInt(dbReader("POSCODE"))
					Else
						PosCode = 0
					End If

				End If
				dbReader.Close()
			End If

			' The requested PosFuncCode is always returned, even when no row matched and all
			' other codes are 0.
			Joint = New BxData.JointObj(PosCode, PosFuncCode, DevCode, DevFuncCode)

			Return Joint

		Catch
			If Not dbReader Is Nothing Then
				dbReader.Close()
			End If
			' Any failure is passed on to the caller after the reader is closed.
			Throw
		End Try

	End Function

	Public Function GetDevJointByFuncCode(ByVal dataConnection As iDataConnection, ByVal DevFuncCode As Integer) As BxData.JointObj Implements iReportServices.GetDevJointByFuncCode

		Dim dbReader As System.Data.IDataReader = Nothing
		Dim Joint As BxData.JointObj
		Dim PosCode As Integer
		Dim DevCode As Integer
		Dim PosFuncCode As Integer

		Try

			' Initialise the OleDbCommand objects.
			cmdSelectJointByDevFuncCode.Connection = dataConnection.DbConnection
			' set Parameter
			cmdSelectJointByDevFuncCode.Parameters.Item("DEVFUNCCODE").Value = DevFuncCode
			'Start Select
			dbReader = cmdSelectJointByDevFuncCode.ExecuteReader(CommandBehavior.SingleResult)

			If dbReader.Read Then

				' fetch PosCode 
				If Not IsDBNull(dbReader("POSCODE")) Then
					PosCode = CInt(dbReader("POSCODE"))
				Else
					PosCode = 0
				End If
				' fetch DevCode 
				If Not IsDBNull(dbReader("DEVCODE")) Then
					DevCode = CInt(dbReader("DEVCODE"))
				Else
					DevCode = 0
				End If
				' fetch PosFuncCode 
				If Not IsDBNull(dbReader("POSFUNCCODE")) Then
					PosFuncCode = CInt(dbReader("POSFUNCCODE"))
				Else
					PosFuncCode = 0
				End If

			End If
			dbReader.Close()

			' if DevCode is not stored in the table JOINT test if there is a corresponding record in the DEV table
			If DevCode = 0 Then
				' Initialise the OleDbCommand objects.
				cmdSelectDevByFuncCode.Connection = dataConnection.DbConnection
				' set Parameter
				cmdSelectDevByFuncCode.Parameters.Item("FUNCCODE").Value = DevFuncCode
				'Start Select
				dbReader = cmdSelectDevByFuncCode.ExecuteReader(CommandBehavior.SingleResult)

				If dbReader.Read Then

					' fetch DevCode 
					If Not IsDBNull(dbReader("DEVCODE")) Then
						DevCode = CInt(dbReader("DEVCODE"))
					Else
						DevCode = 0
					End If

				End If
				dbReader.Close()
			End If

			Joint = New BxData.JointObj(PosCode, PosFuncCode, DevCode, DevFuncCode)

			Return Joint

		Catch
			If Not dbReader Is Nothing Then
				dbReader.Close()
			End If
			' Any failure is passed on to the caller after the reader is closed.
			Throw
		End Try

	End Function

	Public Function GetPosJoints(ByVal dataConnection As iDataConnection, ByVal posObj As ValleRo.RenleRo.Pos) As System.Collections.ArrayList Implements iReportServices.GetPosJoints

		Dim joints As New ArrayList
		Dim joint As BxData.JointObj
		Dim dbReader As System.Data.IDataReader = Nothing
		Dim PosFuncCode As Integer
		Dim DevCode As Integer
		Dim bAddJoint As Boolean

		' from Table Joint
		cmdSelectPosDevJoints.Connection = dataConnection.DbConnection
		cmdSelectPosDevJoints.Parameters.Item("POSCODE").Value = posObj.PosCode
		dbReader = cmdSelectPosDevJoints.ExecuteReader(CommandBehavior.SingleResult)
		' There is no Try here. An exception leaves the method, and the reader is not closed
		' by this method.
		If dbReader.Read Then

			Do
				bAddJoint = False
				' read POSFUNCCODE
				If Not IsDBNull(dbReader("POSFUNCCODE")) Then
					PosFuncCode = CInt(dbReader("POSFUNCCODE"))
				Else
					' Here bAddJoint True means the row is skipped. JOINT rows without
					' POSFUNCCODE produce no joint.
					bAddJoint = True
				End If
				If Not bAddJoint Then
					' read DEVCODE
					If Not IsDBNull(dbReader("DEVCODE")) Then
						DevCode = CInt(dbReader("DEVCODE"))
					Else
						DevCode = 0
					End If
					' add JOINT to arraylist
					joint = New BxData.JointObj(posObj.PosCode, PosFuncCode, DevCode, 0)
					joints.Add(joint)
				End If
			Loop While dbReader.Read
		End If
		dbReader.Close()

		' add missing data from TABLE pos
		cmdSelectPosFuncJoints.Connection = dataConnection.DbConnection
		cmdSelectPosFuncJoints.Parameters.Item("POSCODE").Value = posObj.PosCode
		dbReader = cmdSelectPosFuncJoints.ExecuteReader(CommandBehavior.SingleResult)
		If dbReader.Read Then
			Do
				' read POSFUNCCODE
				If Not IsDBNull(dbReader("POSFUNCCODE")) Then
					PosFuncCode = CInt(dbReader("POSFUNCCODE"))
				Else
					PosFuncCode = 0
				End If
				' In this loop bAddJoint True means a joint with this PosFuncCode already
				' exists, so duplicates from the POS table are not added.
				bAddJoint = False
				'test if JOINT is existing
				For Each jnt As BxData.JointObj In joints
					If jnt.PosCode = posObj.PosCode And jnt.PosFuncCode = PosFuncCode Then
						bAddJoint = True
						Exit For
					End If
				Next
				If Not bAddJoint Then
					' add JOINT to arraylist
					joint = New BxData.JointObj(posObj.PosCode, PosFuncCode, 0, 0)
					joints.Add(joint)
				End If
			Loop While dbReader.Read
		Else
			' This placeholder is added whenever the POS query returns no rows, even if JOINT
			' rows were already added.
			joint = New BxData.JointObj(posObj.PosCode, 0, 0, 0)
			joints.Add(joint)
		End If
		dbReader.Close()

		Return joints

	End Function

	Public Function GetTestPointCodes(ByVal dataConnection As iDataConnection, ByVal repeatCode As Integer) As System.Collections.ArrayList Implements iReportServices.GetTestPointCodes

		Dim dbReader As System.Data.IDataReader = Nothing
		Dim points As New ArrayList

		' The query choice depends on the flags as they stand after this call, because the
		' flags are instance fields shared by every method.
		SetEventClass(dataConnection, repeatCode, -1) 'get Switch or Scale Test

		' When more than one flag is set, switch wins over scale, and scale wins over
		' checklist. If none is set, the plain test-point query is used.
		If _bSwitch Then
			' Get the Command object instance.
			Me.cmdGetSwitchPointCodes.Connection = dataConnection.DbConnection
			Me.cmdGetSwitchPointCodes.Parameters.Item("REPEATCODE").Value = repeatCode
			' Execute the SELECT statement.
			dbReader = Me.cmdGetSwitchPointCodes.ExecuteReader(CommandBehavior.SingleResult)
		ElseIf _bScale Then
			' Get the Command object instance.
			Me.cmdGetScalePointCodes.Connection = dataConnection.DbConnection
			Me.cmdGetScalePointCodes.Parameters.Item("REPEATCODE").Value = repeatCode
			' Execute the SELECT statement.
			dbReader = Me.cmdGetScalePointCodes.ExecuteReader(CommandBehavior.SingleResult)
		ElseIf _bCheckList Then
			' Get the Command object instance.
			Me.cmdGetCheckListItemResultCodes.Connection = dataConnection.DbConnection
			Me.cmdGetCheckListItemResultCodes.Parameters.Item("REPEATCODE").Value = repeatCode
			' Execute the SELECT statement.
			dbReader = Me.cmdGetCheckListItemResultCodes.ExecuteReader(CommandBehavior.SingleResult)
		Else
			' Get the Command object instance.
			Me.cmdGetTestPointCodes.Connection = dataConnection.DbConnection
			Me.cmdGetTestPointCodes.Parameters.Item("REPEATCODE").Value = repeatCode
			' Execute the SELECT statement.
			dbReader = Me.cmdGetTestPointCodes.ExecuteReader(CommandBehavior.SingleResult)
		End If

		If Not dbReader Is Nothing Then
			While dbReader.Read
				' fetch CODE
				If Not IsDBNull(dbReader("CODE")) Then
					points.Add(CInt(dbReader("CODE")))
				End If
			End While

			' Close the Reader.
			dbReader.Close()
		End If

		Return points

	End Function

	Public Function GetReportTextLink(ByVal dataConnection As iDataConnection) As System.Collections.ArrayList Implements iReportServices.GetReportTextLink

		' read the report setting
		InitShowAllReferenceDates(dataConnection)

		Dim dbReader As System.Data.IDataReader
		Dim reportTextLink As ValleRo.BxData.ReportTextLinkObj
		Dim reportTextLinks As New ArrayList

		' Get LinkTextNames from Db
		Me.cmdGetReportTextLink.Connection = dataConnection.DbConnection
		dbReader = Me.cmdGetReportTextLink.ExecuteReader(CommandBehavior.SingleResult)

		Try
			While dbReader.Read
				' CStr throws on DBNull, so both columns must be filled. The
				' exception reaches the caller after the reader is closed.
				reportTextLink = New ValleRo.BxData.ReportTextLinkObj( _
					CStr(dbReader("REPORTVARIABLEPATH")), CStr(dbReader("LANGUAGEFILEPATH")))

				reportTextLinks.Add(reportTextLink)
			End While
		Finally
			' Close the Reader.
			dbReader.Close()
		End Try

		Return reportTextLinks

	End Function

	Public Function GetNominalTestPointCodes(ByVal dataConnection As iDataConnection, ByVal eventCode As Integer) As System.Collections.ArrayList Implements iReportServices.GetNominalTestPointCodes

		Dim points As New ArrayList

		GetEventClass(dataConnection, eventCode)

		' The flag is not reset here. The branch uses whatever value it holds after
		' GetEventClass.
		If _bUserDefinedTrFuncPoints Then

			Dim dbReader As System.Data.IDataReader = Nothing
			' Get the Command object instance.
			Me.cmdGetUserDefinedTrFuncPointCodes.Connection = dataConnection.DbConnection
			Me.cmdGetUserDefinedTrFuncPointCodes.Parameters.Item("EVENTCODE").Value = eventCode
			' Execute the SELECT statement.
			dbReader = Me.cmdGetUserDefinedTrFuncPointCodes.ExecuteReader(CommandBehavior.SingleResult)

			While dbReader.Read
				' fetch POINTCODE
				If Not IsDBNull(dbReader("CODE")) Then
					points.Add(CInt(dbReader("CODE")))
				End If
			End While

			' Close the Reader.
			dbReader.Close()

		Else
			' all other conditions

			Dim dbReader As System.Data.IDataReader = Nothing
			' Get the Command object instance.
			Me.cmdGetNominalTestPointCodes.Connection = dataConnection.DbConnection
			Me.cmdGetNominalTestPointCodes.Parameters.Item("EVENTCODE").Value = eventCode
			' Execute the SELECT statement.
			dbReader = Me.cmdGetNominalTestPointCodes.ExecuteReader(CommandBehavior.SingleResult)

			While dbReader.Read
				' fetch POINTCODE
				If Not IsDBNull(dbReader("CODE")) Then
					points.Add(CInt(dbReader("CODE")))
				End If
			End While

			' Close the Reader.
			dbReader.Close()

		End If

		Return points

	End Function

	Public Function GetAverageTestPointCodes(ByVal dataConnection As iDataConnection, ByVal eventCode As Integer, ByVal repeatCode As Integer) As System.Collections.ArrayList Implements iReportServices.GetAverageTestPointCodes
		Dim dbReader As System.Data.IDataReader = Nothing
		Dim points As New ArrayList
		Dim resultCode As Integer

		SetEventClass(dataConnection, repeatCode, -1) 'Setzen des Ereignistyps

		' Only switch events get their own query. Scale and checklist events fall through to
		' the test-point query.
		If _bSwitch Then
			' Load SwitchPoints
			cmdGetAverageSwitchPointsCodes.Connection = dataConnection.DbConnection
			Me.cmdGetAverageSwitchPointsCodes.Parameters.Item("EVENTCODE").Value = eventCode
			' Execute the SELECT statement.
			dbReader = Me.cmdGetAverageSwitchPointsCodes.ExecuteReader(CommandBehavior.SingleResult)
		Else
			' Load TestPoints
			cmdGetAverageTestPointCodes.Connection = dataConnection.DbConnection
			Me.cmdGetAverageTestPointCodes.Parameters.Item("EVENTCODE").Value = eventCode
			' Execute the SELECT statement.
			dbReader = Me.cmdGetAverageTestPointCodes.ExecuteReader(CommandBehavior.SingleResult)
		End If

		While dbReader.Read
			' fetch resultCode
			If Not IsDBNull(dbReader("CODE")) Then
				resultCode = CInt(dbReader("CODE"))

				points.Add(resultCode)
			End If
		End While

		' Close the Reader.
		dbReader.Close()

		Return points

	End Function

	Public Function GetPosEvents(ByVal dataConnection As iDataConnection, ByVal posFuncCode As Integer) As System.Collections.ArrayList Implements iReportServices.GetPosEvents

		Dim events As New ArrayList

		Dim dbReader As System.Data.IDataReader = Nothing
		Dim repeatCode As Integer

		' Get the PosEvents records from Db
		Me.cmdGetPosEvents.Connection = dataConnection.DbConnection
		Me.cmdGetPosEvents.Parameters.Item("POSFUNCCODE").Value = posFuncCode
		dbReader = Me.cmdGetPosEvents.ExecuteReader(CommandBehavior.SingleResult)

		While dbReader.Read
			' fetch repeatCode
			If Not IsDBNull(dbReader("REPEATCODE")) Then
				repeatCode = CInt(dbReader("REPEATCODE"))
				events.Add(repeatCode)
			End If
		End While

		' Close the Reader.
		dbReader.Close()

		Return events

	End Function

	Public Function GetPosEventsForHistoryTrend(ByVal dataConnection As iDataConnection, ByVal posFuncCode As Integer) As System.Collections.ArrayList Implements iReportServices.GetPosEventsForHistoryTrend
		Dim events As New ArrayList

		Dim dbReader As System.Data.IDataReader = Nothing


		' Get the PosEvents records from Db: WHERE REPEATTYPECODE=1
		Me.cmdGetPosEventsForHistory.Connection = dataConnection.DbConnection
		Me.cmdGetPosEventsForHistory.Parameters.Item("POSFUNCCODE").Value = posFuncCode
		dbReader = Me.cmdGetPosEventsForHistory.ExecuteReader(CommandBehavior.SingleResult)

		' Besides the query, rows are filtered here to REPEATTYPECODE 1. Rows with null type
		' or null REPEATCODE are skipped.
		While dbReader.Read
			' fetch repeatCode
			If Not IsDBNull(dbReader("REPEATTYPECODE")) Then
				If CInt(dbReader("REPEATTYPECODE")) = 1 Then
					If Not IsDBNull(dbReader("REPEATCODE")) Then
						events.Add(CInt(dbReader("REPEATCODE")))
					End If

				End If
			End If
		End While


		' Close the Reader.
		dbReader.Close()

		Return events

	End Function

	Public Function GetPosEventsWithAverageRepeats(ByVal dataConnection As iDataConnection, ByVal posFuncCode As Integer, ByVal showAverage As Boolean) As ArrayList Implements iReportServices.GetPosEventsWithAverageRepeats
		Dim events As New ArrayList

		Dim dbReader As System.Data.IDataReader = Nothing
		Dim maxSUTRepeat As Integer = 0
		Dim maxSDTRepeat As Integer = 0
		Dim sutRepeatCode As Integer
		Dim sdtRepeatCode As Integer
		Dim eventCode As Integer

		'Type des Ereignis-Events setzen
		SetEventClass(dataConnection, 0, posFuncCode)

		' Get the PosEvents records from Db
		Me.cmdGetPosEvents.Connection = dataConnection.DbConnection
		Me.cmdGetPosEvents.Parameters.Item("POSFUNCCODE").Value = posFuncCode
		dbReader = Me.cmdGetPosEvents.ExecuteReader(CommandBehavior.SingleResult)

		While dbReader.Read

			' A change of EVENTCODE closes the previous event's group, so the rows of one
			' event must arrive next to each other. On the first row eventCode is still 0 and
			' both counters are 0, so this step adds nothing.
			If Not IsDBNull(dbReader("EVENTCODE")) AndAlso eventCode <> CInt(dbReader("EVENTCODE")) Then
				' Letzte Repeats des alten Ereignis-Datensatzes verarbeiten
				If showAverage Then
					' For scale and checklist events no average entries are ever added. Only
					' their single rows are returned.
					If (_bScale OrElse _bCheckList) Then
						' Bei Messwertlisten und Checklisten können mehr als 2 Durchläufe existieren
						' zB SU SD SU SU SD SD....
						' Mittelwerte nur dann berechnen, wenn Ereignis mehr als einen SU und/ oder einen SD Datensatz hat
					Else
						'SUTs
						If maxSUTRepeat > 1 Then 'Nur wenn mehr als ein SUT-Repeat
							' The average entry takes the code of the group's first SUT repeat
							' and uses REPEATNO 0 with the last flag True. It is added after
							' that event's single rows. For example, event 7 with rows ASFOUND
							' 1, 1, 0 and repeat codes 10, 11, 12 gives its three rows and
							' then one entry (10, 7, 1, 0, 0, True). No SDT average is added
							' because there is only one SDT.
							events.Add(New ValleRo.RenleRo.Result("", sutRepeatCode, eventCode, 1, 0, 0, True))
						End If

						'SDTs
						If maxSDTRepeat > 1 Then 'Nur wenn mehr als ein SDT-Repeat
							events.Add(New ValleRo.RenleRo.Result("", sdtRepeatCode, eventCode, 0, 0, 0, True))
						End If
					End If
				End If

				' The counters are reset for every new event. The remembered repeat codes are
				' not reset, but the next first repeat overwrites them.
				maxSUTRepeat = 0
				maxSDTRepeat = 0

			End If

			' Rows whose ASFOUND is null or other than 0 and 1 are counted as neither SUT nor
			' SDT.
			If Not IsDBNull(dbReader("ASFOUND")) AndAlso CInt(dbReader("ASFOUND")) = 1 Then

				'SUT
				'Beim ersten Repeat setzen
				If maxSUTRepeat = 0 Then
					' Only the first repeat of a group sets the code used by that group's
					' average entry.
					If Not IsDBNull(dbReader("REPEATCODE")) Then
						sutRepeatCode = CInt(dbReader("REPEATCODE"))
					End If
				End If
				maxSUTRepeat += 1

			ElseIf Not IsDBNull(dbReader("ASFOUND")) AndAlso CInt(dbReader("ASFOUND")) = 0 Then

				'SDT
				'Beim ersten Repeat setzen
				If maxSDTRepeat = 0 Then
					If Not IsDBNull(dbReader("REPEATCODE")) Then
						sdtRepeatCode = CInt(dbReader("REPEATCODE"))
					End If
				End If
				maxSDTRepeat += 1

			End If

			'Ereignisse aufnehmen
			If Not (IsDBNull(dbReader("REPEATCODE")) OrElse IsDBNull(dbReader("EVENTCODE")) OrElse IsDBNull(dbReader("ASFOUND")) OrElse _
				IsDBNull(dbReader("REPEATNO"))) Then

				events.Add(New ValleRo.RenleRo.Result("", _
				   CInt(dbReader("REPEATCODE")), _
				   CInt(dbReader("EVENTCODE")), _
				   CInt(dbReader("ASFOUND")), _
				   CInt(dbReader("REPEATNO")), _
				   0, _
				   False _
				   ))

				' eventCode moves on only for rows with all four columns filled. A row with a
				' null REPEATNO is still counted as a repeat but is not listed, and it does
				' not close the group.
				eventCode = CInt(dbReader("EVENTCODE")) 'merken für check eigentliches Ereignis, da ResultObjects keinen Link zum Ereignis haben
			End If

		End While

		' Close the Reader.
		dbReader.Close()

		' Letzte Repeats des letzten Ereignis-Datensatzes verarbeiten
		If showAverage Then
			' The last group has no following row to close it, so it is flushed here after the
			' loop, in the same way as inside the loop.
			If (_bScale OrElse _bCheckList) Then
				' Bei Messwertlisten und Checklisten können mehr als 2 Durchläufe existieren
				' zB SU SD SU SU SD SD....
				' Mittelwerte nur dann berechnen, wenn Ereignis mehr als einen SU und/ oder einen SD Datensatz hat
			Else
				If maxSUTRepeat > 1 Then 'Nur wenn mehr als ein SUT-Repeat
					events.Add(New ValleRo.RenleRo.Result("", sutRepeatCode, eventCode, 1, 0, 0, True))
				End If

				'SDTs
				If maxSDTRepeat > 1 Then 'Nur wenn mehr als ein SDT-Repeat
					events.Add(New ValleRo.RenleRo.Result("", sdtRepeatCode, eventCode, 0, 0, 0, True))
				End If

			End If
		End If

		Return events

	End Function

	Public Function GetLastPosEvents(ByVal dataConnection As iDataConnection, ByVal posFuncCode As Integer) As System.Collections.ArrayList Implements iReportServices.GetLastPosEvents
		Dim events As New ArrayList

		Dim dbReader As System.Data.IDataReader = Nothing
		Dim repeatCode As Integer
		Dim eventCode As Integer

		' Get the PosEvents records from Db
		Me.cmdGetLastPosEvents.Connection = dataConnection.DbConnection
		Me.cmdGetLastPosEvents.Parameters.Item("POSFUNCCODE").Value = posFuncCode
		dbReader = Me.cmdGetLastPosEvents.ExecuteReader(CommandBehavior.SingleResult)

		' The first row fixes the event to collect. Later rows are taken only while they have
		' the same EVENTCODE, so only the leading run of one event is returned.
		If dbReader.Read Then
			' fetch repeatCode
			If Not IsDBNull(dbReader("REPEATCODE")) AndAlso Not IsDBNull(dbReader("EVENTCODE")) Then
				repeatCode = CInt(dbReader("REPEATCODE"))
				events.Add(repeatCode)
				eventCode = CInt(dbReader("EVENTCODE"))
			End If
		End If

		While dbReader.Read
			' fetch repeatCode
			If Not IsDBNull(dbReader("REPEATCODE")) AndAlso Not IsDBNull(dbReader("EVENTCODE")) Then
				If CInt(dbReader("EVENTCODE")) = eventCode Then
					repeatCode = CInt(dbReader("REPEATCODE"))
					events.Add(repeatCode)
				Else
					Exit While ' letztes Ereignis ist zu Ende
				End If
			Else
				' A row missing REPEATCODE or EVENTCODE ends the run, even if later rows
				' belong to the same event.
				Exit While 'Nur den letzten vollständigen Prüfdurchlauf drucken
			End If

		End While

		' Close the Reader.
		dbReader.Close()

		Return events

	End Function

#Region "Declarations for the Database Access"
#End Region
End Class
