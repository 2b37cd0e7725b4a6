' Provides two list sources of sensor types, filtered by four Boolean family flags and a cache
' flag that are passed straight to DbhFunction.GetSensorTypeList. SensorTypeList also creates,
' updates, deletes and looks up SensorCallendarVanDusen custom sensors. Each change is saved
' through DbhFunction first and then, if the audit trail is enabled, written to the log. Updates
' and deletes read the stored sensor before changing it, so the log can record the old values.
' EXTSensorTypeList repeats the list part without the custom-sensor methods.
Option Explicit On
Option Strict On

Imports FensaVik
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValtaRa


Namespace DataAware
Public Class SensorTypeList
	Inherits ListBase

	Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
		MyBase.GetObjects()
		' The flags are passed in this fixed order, and ClearCache is False unless the caller sets
		' it.
		Return FensaVik.DbhFunction.GetSensorTypeList(_RTD, _TC, _pH, _CallendarVanDusen, _session, _ClearCache)
	End Function

    Sub New()
        Me.new(Nothing)
    End Sub
    Sub New(ByVal session As DataAwareSession)
		MyBase.new(session)
		' Starts with ClearCache False, so a list request asks for a cache clear only when the
		' caller sets it.
		_ClearCache = False
	End Sub

	''' <summary>
	''' The class never sets these flags itself, so they all start False until the caller sets them.
	''' </summary>
	Private _RTD As Boolean
	Private _TC As Boolean
	Private _pH As Boolean
	Private _CallendarVanDusen As Boolean
	Private _ClearCache As Boolean

	Public Property RTD() As Boolean
		Get
			Return _RTD
		End Get
		Set(ByVal Value As Boolean)
			_RTD = Value
		End Set
	End Property
	Public Property TC() As Boolean
		Get
			Return _TC
		End Get
		Set(ByVal Value As Boolean)
			_TC = Value
		End Set
	End Property
	Public Property pH() As Boolean
		Get
			Return _pH
		End Get
		Set(ByVal Value As Boolean)
			_pH = Value
		End Set
	End Property
	Public Property CallendarVanDusen() As Boolean
		Get
			Return _CallendarVanDusen
		End Get
		Set(ByVal Value As Boolean)
			_CallendarVanDusen = Value
		End Set
	End Property
	Public Property ClearCache() As Boolean
		Get
			Return _ClearCache
		End Get
		Set(ByVal Value As Boolean)
			_ClearCache = Value
		End Set
	End Property
    Public Function AddNewCustomSensor(ByVal Sensor As SensorCallendarVanDusen) As Integer
        ' The returned code comes from the save and does not depend on auditing; the log entry
        ' only records the creation under the sensor's name.
        Dim customSensorCode As Integer = FensaVik.DbhFunction.SaveSensorCallendarVanDusen(Sensor, Session)
        If Session.AppSettings.AuditTrail.Enabled Then
            _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), Sensor.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)
        End If
        Return customSensorCode
    End Function

    Public Function UpdateCustomSensor(ByVal sensorCode As Integer, ByVal Sensor As SensorCallendarVanDusen) As Integer
        ' The stored values must be read before the update call, or the audit comparison would see
        ' only the new values.
        Dim currentSensorData As SensorCallendarVanDusen = GetSensorCallendarVanDusen(sensorCode)
        Dim customSensorCode As Integer = FensaVik.DbhFunction.UpdateSensorCallendarVanDusen(sensorCode, Sensor, Session)
        If Session.AppSettings.AuditTrail.Enabled Then
            ' Each changed field gets its own Modified entry, with a localized label and its old
            ' and new text, and every entry is filed under the old name; for example, R0 changing
            ' from 100 to 100.5 writes one entry with "100" and "100.5".
            If currentSensorData.Name <> Sensor.Name Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), currentSensorData.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblName", "Name"), CObj(currentSensorData.Name), Sensor.Name, False, 0, False)
            End If
            ' NaN compares unequal to itself, so a field that is NaN both before and after still
            ' writes an entry, with both values blank through dblToString.
            If currentSensorData.R0 <> Sensor.R0 Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), currentSensorData.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblR0", "R0"), CObj(dblToString(currentSensorData.R0)), dblToString(Sensor.R0), False, 0, False)
            End If
            If currentSensorData.A <> Sensor.A Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), currentSensorData.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblA", "A"), CObj(dblToString(currentSensorData.A)), dblToString(Sensor.A), False, 0, False)
            End If
            If currentSensorData.B <> Sensor.B Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), currentSensorData.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblB", "B"), CObj(dblToString(currentSensorData.B)), dblToString(Sensor.B), False, 0, False)
            End If
            If currentSensorData.C <> Sensor.C Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), currentSensorData.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblC", "C"), CObj(dblToString(currentSensorData.C)), dblToString(Sensor.C), False, 0, False)
            End If
            If currentSensorData.LowLimit <> Sensor.LowLimit Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), currentSensorData.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblLowLimit", "Low Limit"), CObj(dblToString(currentSensorData.LowLimit)), dblToString(Sensor.LowLimit), False, 0, False)
            End If
            If currentSensorData.HighLimit <> Sensor.HighLimit Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), currentSensorData.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblHighLimit", "High Limit"), CObj(dblToString(currentSensorData.HighLimit)), dblToString(Sensor.HighLimit), False, 0, False)
            End If
            If currentSensorData.resolution <> Sensor.resolution Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), currentSensorData.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblResolution", "Resolution"), CObj(currentSensorData.resolution.ToString), Sensor.resolution.ToString, False, 0, False)
            End If
        End If
        Return customSensorCode
    End Function

    Private Function dblToString(ByVal dValue As Double) As String
        ' NaN becomes an empty string; any other value uses Double.ToString.
        If Not Double.IsNaN(dValue) Then Return (dValue.ToString)
        Return ""
    End Function

    Public Function DeleteCustomSensor(ByVal sensorCode As Integer) As Boolean
        ' Read before the delete because the record is gone afterwards; the log entry is written
        ' only when the delete reports success and auditing is on.
        Dim currentSensorData As SensorCallendarVanDusen = GetSensorCallendarVanDusen(sensorCode)
        Dim sensorDeleted As Boolean = FensaVik.DbhFunction.DeleteSensorCallendarVanDusen(sensorCode, Session)
        If Session.AppSettings.AuditTrail.Enabled And sensorDeleted Then
            _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("SENSORTYPE"), currentSensorData.Name, Session.User.DbCode, "", Session.UIText.GetuniversalText("DELETED", "Deleted"), "", "", Session.UIText.GetExistingFormText("frmAddNewUnit", "lblUnitName", "Unit Name"), CObj(currentSensorData.Name), "", False, 0, False)
        End If
        Return sensorDeleted
    End Function

    Public Function GetSensorCallendarVanDusen(ByVal sensorCode As Integer) As SensorCallendarVanDusen
        Return FensaVik.DbhFunction.GetSensorCallendarVanDusen(sensorCode, Session)
    End Function

	''' <summary>
	''' SensorCode 0 marks a new sensor. Both branches return the CVDSensorNameExists result for the
	''' name, passing 0 or the sensor's own code.
	''' </summary>
	Public Function SensorNameExists(ByVal SensorName As String, Optional ByVal SensorCode As Integer = 0) As Boolean
		If SensorCode = 0 Then ' new
            If FensaVik.DbhFunction.CVDSensorNameExists(SensorName, 0, Session) = True Then
				Return True
			Else
				Return False
			End If
		Else ' update
            If FensaVik.DbhFunction.CVDSensorNameExists(SensorName, SensorCode, Session) = True Then
				Return True
			Else
				Return False
			End If
		End If
	End Function
    Public Function GetUnit(ByVal UnitCode As Integer) As ValtaRa.MeasUnit
        ' Reads the unit on the session's connection and transaction, so the read can see
        ' uncommitted changes in that transaction.
        Dim quantityIO As New WelmeRex.DbIOQuantity
        Return quantityIO.GetMeasUnitData(UnitCode, _session.DbConnection, _session.DbTransaction)
    End Function


End Class

''' <summary>
''' Same list source as SensorTypeList, but without the custom-sensor methods.
''' </summary>
Public Class EXTSensorTypeList
	Inherits ListBase

	Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
		MyBase.GetObjects()
		' CallendarVanDusen is read through its property, which returns the same field the sibling
		' class passes directly.
		Return FensaVik.DbhFunction.GetSensorTypeList(_RTD, _TC, _pH, CallendarVanDusen, _session, _ClearCache)
	End Function

    Sub New()
        Me.new(Nothing)
    End Sub
    Sub New(ByVal session As DataAwareSession)
		MyBase.new(session)
		_ClearCache = False
	End Sub

	Private _RTD As Boolean
	Private _TC As Boolean
	Private _pH As Boolean
	Private _CallendarVanDusen As Boolean
	Private _ClearCache As Boolean

	Public Property RTD() As Boolean
		Get
			Return _RTD
		End Get
		Set(ByVal Value As Boolean)
			_RTD = Value
		End Set
	End Property
	Public Property TC() As Boolean
		Get
			Return _TC
		End Get
		Set(ByVal Value As Boolean)
			_TC = Value
		End Set
	End Property
	Public Property pH() As Boolean
		Get
			Return _pH
		End Get
		Set(ByVal Value As Boolean)
			_pH = Value
		End Set
	End Property
	Public Property CallendarVanDusen() As Boolean
		Get
			Return _CallendarVanDusen
		End Get
		Set(ByVal Value As Boolean)
			_CallendarVanDusen = Value
		End Set
	End Property
	Public Property ClearCache() As Boolean
		Get
			Return _ClearCache
		End Get
		Set(ByVal Value As Boolean)
			_ClearCache = Value
		End Set
	End Property
End Class
End Namespace
