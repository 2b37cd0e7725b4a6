Imports System.Collections.Generic
Imports FensaVik
Imports ValleRo
Imports ValtaRa
Namespace DataAware
''' <summary>List that retreives occurrences of Units</summary>
Public Class UnitList
    Inherits ListBase

    ''' <summary>Quantity type of the units list</summary>
    Private _Quantity As Integer


    ''' <summary>
    ''' Quantity is an enum view of QuantityCode. Both read and write the same _Quantity field.
    ''' </summary>
    Public Property Quantity() As Constants.Quantities
        Get
            Return CType(QuantityCode, Constants.Quantities)
        End Get
        Set(ByVal Value As Constants.Quantities)
            QuantityCode = Value
        End Set
    End Property

    Public Property QuantityCode() As Integer
        Get
            Return _Quantity
        End Get
        Set(ByVal Value As Integer)
            _Quantity = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns only the units of the quantity held in QuantityCode, so set it before loading.
    ''' </summary>
    Public Overrides Function GetObjects() As RenleRo.Base()
        MyBase.GetObjects()


        Return QuantityCalls.GetUnitList(_Quantity, _session)

    End Function

    ''' <summary>
    ''' The object's ToString is saved as the unit name under the current quantity. The audit entry
    ''' is written only after the save and only when the audit trail is enabled.
    ''' </summary>
    Public Overrides Sub AddNewObject(ByVal objectToAdd As Object)
        DbhFunction.SaveValueUnit(objectToAdd.ToString, _Quantity, Me.Session)
        If Me.Session.AppSettings.AuditTrail.Enabled = True Then _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("MEASUNIT"), objectToAdd.ToString, CType(Me.Session.User, RenleRo.ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False)
        Return
    End Sub

    Public Overrides Function IsAddNewAllowed() As Boolean
        Return True
    End Function

    ''' <summary>Function AddNewUserDefinedUnit
    ''' Description: Add unit
    ''' </summary>
    ''' <param name="newUnitName">User defined Unit name as string</param>
    ''' <param name="refrenceUnitCode">Reference Unit Code as integer</param>
    ''' <param name="factor">Factor as double</param>
    ''' <returns> Integer UnitCode</returns>

    Public Function AddNewUserDefinedUnit(ByVal newUnitName As String, ByVal refrenceUnitCode As Integer, ByVal factor As Double) As Integer
        Dim unitCode As Integer
        unitCode = DbhFunction.SaveUserDefinedUnit(newUnitName, refrenceUnitCode, factor, _Quantity, Me.Session)
        If Me.Session.AppSettings.AuditTrail.Enabled = True Then _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("MEASUNIT"), newUnitName, CType(Me.Session.User, RenleRo.ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False)
        Return unitCode
    End Function

    ''' <summary>Function UpdateUserDefinedUnit
    ''' Description: Updates the User defined unit</summary>
    ''' <param name="unitCode">Code of the Unit that needs to be updated.</param>
    ''' <param name="newUnitName">New Unit name</param>
    ''' <param name="refrenceUnitCode">New Reference Unit Code as integer</param>
    ''' <param name="factor">New Factor as double</param>
    ''' <returns> Integer result of the update</returns>
    Public Function UpdateUserDefinedUnit(ByVal unitCode As Integer, ByVal newUnitName As String, ByVal refrenceUnitCode As Integer, ByVal factor As Double) As Integer
        Dim response As Integer
        Dim existingMeasUnit As MeasUnit
        ' Read the stored unit before updating it, so the audit entries can compare the old
        ' symbol, factor and reference unit with the new values.
        existingMeasUnit = GetMeasUnit(unitCode)
        response = DbhFunction.UpdateUserDefinedUnit(unitCode, newUnitName, refrenceUnitCode, factor, _Quantity, Me.Session)
        If Me.Session.AppSettings.AuditTrail.Enabled = True Then

            ' Each changed field gets its own audit entry, and unchanged fields get none. Entries
            ' are keyed by the old symbol.
            If existingMeasUnit.Symbol <> newUnitName Then _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("MEASUNIT"), existingMeasUnit.Symbol, CType(Me.Session.User, RenleRo.ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmAddNewUnit", "lblUnitName", "Unit Name"), existingMeasUnit.Symbol, newUnitName, False)

            If existingMeasUnit.Factor <> factor Then _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("MEASUNIT"), existingMeasUnit.Symbol, CType(Me.Session.User, RenleRo.ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmAddNewUnit", "lblFactor", "Factor"), existingMeasUnit.Factor, factor.ToString, False)

            If existingMeasUnit.RefUnit <> refrenceUnitCode Then
                ' Reference units are logged by symbol, so both the old and the new reference unit
                ' are looked up.
                Dim measExisting As MeasUnit = GetMeasUnit(existingMeasUnit.RefUnit)
                Dim measNew As MeasUnit = GetMeasUnit(refrenceUnitCode)
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("MEASUNIT"), existingMeasUnit.Symbol, CType(Me.Session.User, RenleRo.ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetExistingFormText("frmAddNewUnit", "lblReferenceUnit", "Reference Unit"), measExisting.Symbol, measNew.Symbol, False)
            End If
        End If
        Return response
    End Function

    ''' <summary>Function DeleteUserDefinedUnit
    ''' Description: Deletes user defined unit</summary>
    ''' <param name="unitCode">Code of the Unit that needs to be deleted.</param>
    ''' <returns> True if the unit was deleted</returns>

    Public Function DeleteUserDefinedUnit(ByVal unitCode As Integer) As Boolean
        Dim Response As Boolean
        Dim existingMeasUnit As MeasUnit
        ' Fetched before the delete, while the symbol can still be read for the audit entry.
        existingMeasUnit = GetMeasUnit(unitCode)
        Response = DbhFunction.DeleteUserDefinedUnit(unitCode, _Quantity, Me.Session)

        ' A delete is logged only when the data layer reports success.
        If Me.Session.AppSettings.AuditTrail.Enabled = True And Response = True Then _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("MEASUNIT"), existingMeasUnit.Symbol, CType(Me.Session.User, RenleRo.ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("DELETED", "Deleted"), "", "", Session.UIText.GetExistingFormText("frmAddNewUnit", "lblUnitName", "Unit Name"), existingMeasUnit.Symbol, "", False)

        Return Response

    End Function

    ''' <summary>Function GetMeasUnit
    ''' Description: Gets unit
    ''' </summary>
    ''' <param name="unitCode">Code of the Unit to get.</param>
    ''' <returns> ValtaRa.MeasUnit </returns>

    Public Function GetMeasUnit(ByVal unitCode As Integer) As ValtaRa.MeasUnit

        Return DbhFunction.GetMeasUnit(unitCode, Me.Session)

    End Function

End Class
End Namespace
