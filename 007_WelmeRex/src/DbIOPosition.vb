'***************************************************************************************************'
' Project:             CMWork WelmeRex.DbIOPosition
' Module:              IODbPosition.vb
' Summary:             Controls input/output of Masterdata into Database 
'                      Masterdata: Position
'***************************************************************************************************'

Imports System.Data
Imports System.Data.OleDb

''' <summary>
''' Writes Position master data through OleDb commands that are built once in InitializeComponent
''' and kept in shared fields. InsertPosition is the main path: it looks up POSCODE by POSID and
''' inserts a row only when none is found. For the insert it resolves plant, device model, pick-up,
''' owner and owner-group codes through the other DbIO classes, then reads back the new POSCODE,
''' copies the plant's access groups and stores document links. Every method takes an open
''' connection and transaction from the caller and points the shared command at them before running
''' it. Because the commands are fields whose Connection, Transaction and parameter values change on
''' each call, one instance must not be used by two callers at once.
''' </summary>
Public Class DbIOPosition
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Chains to the parameterless constructor so the commands exist, then registers with the
    ''' container so that disposing the container also disposes this component.
    ''' </summary>
    Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Erforderlich für die Windows.Form-Komponenten-Unterstützung
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Builds all commands. Every public method replaces each command's Connection with the one
    ''' passed in, so the methods never run against the designer connection in OleDbConnection1.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Diser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    'Die Komponente überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True; the base class is called in
        ' both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich
    'Sie kann mit dem Komponenten-Designer bearbeitet werden.  
    'Bearbeiten Sie sie nicht mit dem Code-Editor.
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Insert command whose SQL text comes from the resource file. OleDb binds '?' markers by
    ''' position and not by name, so the resource SQL must list its placeholders in the same order
    ''' as these 29 parameters, ending with STATUSUTCTIME.
    ''' </summary>
    Protected WithEvents cmdInsertPosition As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Takes one POSID parameter and returns a single value, which IsApproved reads as the approval
    ''' flag.
    ''' </summary>
    Protected WithEvents cmdIsApproved As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Reverse of cmdGetPosCode: returns POSID for an integer POSCODE.
    ''' </summary>
    Protected WithEvents cmdSelectPosID As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Sets WORKORDER on POSITIONHISTORY rows by EVENTCODE; the parameter order WORKORDER,
    ''' EVENTCODE matches the two markers in the SQL.
    ''' </summary>
    Friend WithEvents cmdSetPositionWONumberHistory As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Returns POSCODE for a POSID. InsertPosition uses it both for the existence check and to read
    ''' back the new code, and GetPosCode uses it too.
    ''' </summary>
    Protected WithEvents cmdGetPosCode As System.Data.OleDb.OleDbCommand

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbIOPosition))
        Me.cmdInsertPosition = New System.Data.OleDb.OleDbCommand()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetPosCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsApproved = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectPosID = New System.Data.OleDb.OleDbCommand()
        Me.cmdSetPositionWONumberHistory = New System.Data.OleDb.OleDbCommand()
        '
        'cmdInsertPosition
        '
        Me.cmdInsertPosition.CommandText = resources.GetString("cmdInsertPosition.CommandText")
        Me.cmdInsertPosition.Connection = Me.OleDbConnection1
        Me.cmdInsertPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"), New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"), New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"), New System.Data.OleDb.OleDbParameter("STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, "STATUSUSER"), New System.Data.OleDb.OleDbParameter("STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSTIME"), New System.Data.OleDb.OleDbParameter("STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, "STATUSLOCATION"), New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"), New System.Data.OleDb.OleDbParameter("LOCATION", System.Data.OleDb.OleDbType.VarWChar, 50, "LOCATION"), New System.Data.OleDb.OleDbParameter("PRIMMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PRIMMODELCODE"), New System.Data.OleDb.OleDbParameter("SECNDMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SECNDMODELCODE"), New System.Data.OleDb.OleDbParameter("TERTMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TERTMODELCODE"), New System.Data.OleDb.OleDbParameter("PMEDCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PMEDCODE"), New System.Data.OleDb.OleDbParameter("PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PCONCODE"), New System.Data.OleDb.OleDbParameter("WORKORDER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDER"), New System.Data.OleDb.OleDbParameter("PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PLANTCODE"), New System.Data.OleDb.OleDbParameter("OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERGROUPCODE"), New System.Data.OleDb.OleDbParameter("OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERPERSONCODE"), New System.Data.OleDb.OleDbParameter("UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT1"), New System.Data.OleDb.OleDbParameter("UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT2"), New System.Data.OleDb.OleDbParameter("UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT3"), New System.Data.OleDb.OleDbParameter("UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT4"), New System.Data.OleDb.OleDbParameter("UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT5"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"), New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"), New System.Data.OleDb.OleDbParameter("STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSUTCTIME")})
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=(local)\CMXSQLEXPRESS12;Integrated Security=SSPI;In" & _
    "itial Catalog=ELVILIX_Database"
        '
        'cmdGetPosCode
        '
        Me.cmdGetPosCode.CommandText = "SELECT POSCODE FROM POSITION WHERE (POSID = ?)"
        Me.cmdGetPosCode.Connection = Me.OleDbConnection1
        Me.cmdGetPosCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")})
        '
        'cmdIsApproved
        '
        Me.cmdIsApproved.CommandText = resources.GetString("cmdIsApproved.CommandText")
        Me.cmdIsApproved.Connection = Me.OleDbConnection1
        Me.cmdIsApproved.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")})
        '
        'cmdSelectPosID
        '
        Me.cmdSelectPosID.CommandText = "SELECT POSID FROM POSITION WHERE (POSCODE = ?)"
        Me.cmdSelectPosID.Connection = Me.OleDbConnection1
        Me.cmdSelectPosID.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdSetPositionWONumberHistory
        '
        Me.cmdSetPositionWONumberHistory.CommandText = "UPDATE POSITIONHISTORY SET WORKORDER = ? WHERE EVENTCODE = ?"
        Me.cmdSetPositionWONumberHistory.Connection = Me.OleDbConnection1
        Me.cmdSetPositionWONumberHistory.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("WORKORDER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDER"), New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCODE", System.Data.DataRowVersion.Original, Nothing)})

    End Sub

#Region "Deklarations"

    Public Event OnDataChangedEvent As OnDataChangedEventDelegate

#End Region

#Region "   Public Subs"

    ''' <summary>
    ''' Returns the POSCODE for instruFun.PositionID. If the position already exists, nothing is
    ''' written and the existing code is returned, so a repeated call with the same POSID does not
    ''' add a second row. All lookups and writes run in the caller's transaction, so a rollback
    ''' undoes the insert and the access and link rows together.
    ''' </summary>
    Public Function InsertPosition(ByVal instruFun As ValtaRa.InstrumentFunction, _
                                    ByVal sPlantPathSeparator As Char, _
                                    ByVal connection As IDbConnection, _
                                    ByVal transaction As IDbTransaction) As Integer
        ' Helper instances are created on every call but used only in the insert branch.
        Dim DbIOGeneral As New DbIOGeneral
        Dim DbIOPlant As New DbIOPlant
        Dim DbIODevice As New DbIODevice
        Dim DbIOPerson As New DbIOPerson
        Dim localPosCode As Integer

        'check if position exists
        cmdGetPosCode.Connection = DirectCast(connection, OleDbConnection)
        cmdGetPosCode.Transaction = DirectCast(transaction, OleDbTransaction)
        cmdGetPosCode.Parameters.Item("POSID").Value = instruFun.PositionID
        ' ExecuteScalar returns Nothing when no row matches, and CInt(Nothing) is 0, so 0 is the
        ' "position not found" signal here.
        localPosCode = CInt(cmdGetPosCode.ExecuteScalar())
        ' if position doesn't exist insert it:
        If (localPosCode = 0) Then
            '-----Insert Position
            Dim myCommand As OleDbCommand
            ' Stays 0 when there is no plant or the plant path is not found; the access copy after
            ' the insert depends on it.
            Dim localPlantCode As Integer


            Dim myParameters As OleDbParameterCollection = cmdInsertPosition.Parameters
            ' The command is a shared field, and each of its 29 parameters gets a value on every
            ' path below, so no value from an earlier call reaches this insert.
            AldeNex.Helpers.ClearParameters(myParameters)

            myCommand = cmdInsertPosition
            myCommand.Connection = DirectCast(connection, OleDbConnection)
            myCommand.Transaction = DirectCast(transaction, OleDbTransaction)

            '-----Description of the functions
            myCommand.Parameters.Item("POSID").Value = instruFun.PositionID
            ' Null and empty strings are both stored as NULL, never as ''. The same rule applies
            ' to LOCATION, WORKORDER, NOTE and UFTEXT1 to UFTEXT5.
            If Not instruFun.PositionName Is Nothing AndAlso instruFun.PositionName.Length > 0 Then
                myCommand.Parameters.Item("NAME").Value = instruFun.PositionName
            Else
                myCommand.Parameters.Item("NAME").Value = DBNull.Value
            End If
            ' Only PelbeRia carries an active flag; any other InstrumentFunction is inserted as
            ' active (1).
            If TypeOf (instruFun) Is PrivoTia.PelbeRia Then
                If DirectCast(instruFun, PrivoTia.PelbeRia).PositionActive Then
                    myCommand.Parameters.Item("ISACTIVE").Value = 1
                Else
                    myCommand.Parameters.Item("ISACTIVE").Value = 0
                End If
            Else
                myCommand.Parameters.Item("ISACTIVE").Value = 1
            End If

            ' A new position starts with check-out status FREE and has no status user, time, UTC
            ' time or location.
            myCommand.Parameters.Item("STATUS").Value = CInt(ValleRo.RenleRo.CheckOutStatus.FREE)
            myCommand.Parameters.Item("STATUSUSER").Value = DBNull.Value
            myCommand.Parameters.Item("STATUSTIME").Value = DBNull.Value
            myCommand.Parameters.Item("STATUSUTCTIME").Value = DBNull.Value
            myCommand.Parameters.Item("STATUSLOCATION").Value = DBNull.Value
            If Not instruFun.PositionLocation Is Nothing AndAlso instruFun.PositionLocation.Length > 0 Then
                myCommand.Parameters.Item("LOCATION").Value = instruFun.PositionLocation
            Else
                myCommand.Parameters.Item("LOCATION").Value = DBNull.Value
            End If

            If Not instruFun.PositionWorkorder Is Nothing AndAlso instruFun.PositionWorkorder.Length > 0 Then
                myCommand.Parameters.Item("WORKORDER").Value = instruFun.PositionWorkorder
            Else
                myCommand.Parameters.Item("WORKORDER").Value = DBNull.Value
            End If

            '-----Plant assignment
            If instruFun.PositionPlant Is Nothing Then
                myCommand.Parameters.Item("PLANTCODE").Value = DBNull.Value
            Else
                ' Turns the plant path into PLANTCODE; a result of 0 (not found) stores NULL and
                ' also skips the access inheritance after the insert.
                localPlantCode = DbIOPlant.GetPlantCodeForFriendlyPath(instruFun.PositionPlant, sPlantPathSeparator, connection, transaction)
                If localPlantCode = 0 Then
                    myCommand.Parameters.Item("PLANTCODE").Value = DBNull.Value
                Else
                    myCommand.Parameters.Item("PLANTCODE").Value = localPlantCode
                End If
            End If

            '-----Device assignment
            If TypeOf (instruFun) Is PrivoTia.PelbeRia Then
                ' Reset to 0 before each of the three model slots, so a code found for one slot
                ' cannot carry over into the next.
                Dim localModelCode As Integer = 0

                ' A lookup happens only when both model and manufacturer are non-empty; if either
                ' is missing, the slot becomes NULL.
                If Not String.IsNullOrEmpty(DirectCast(instruFun, PrivoTia.PelbeRia).PositionPrimModel) AndAlso _
                    Not String.IsNullOrEmpty(DirectCast(instruFun, PrivoTia.PelbeRia).PositionPrimManufacturer) Then
                    localModelCode = DbIODevice.GetDeviceModelCode( _
                        DirectCast(instruFun, PrivoTia.PelbeRia).PositionPrimModel, _
                        DirectCast(instruFun, PrivoTia.PelbeRia).PositionPrimManufacturer, _
                        connection, transaction)
                End If
                ' The Integer is converted to Boolean, so any non-zero code counts as True: 0
                ' stores NULL, while 42 stores 42.
                If localModelCode Then
                    myCommand.Parameters.Item("PRIMMODELCODE").Value = localModelCode
                Else
                    myCommand.Parameters.Item("PRIMMODELCODE").Value = DBNull.Value
                End If

                localModelCode = 0
                If Not String.IsNullOrEmpty(DirectCast(instruFun, PrivoTia.PelbeRia).PositionSecndModel) AndAlso _
                   Not String.IsNullOrEmpty(DirectCast(instruFun, PrivoTia.PelbeRia).PositionSecndManufacturer) Then
                    localModelCode = DbIODevice.GetDeviceModelCode( _
                        DirectCast(instruFun, PrivoTia.PelbeRia).PositionSecndModel, _
                        DirectCast(instruFun, PrivoTia.PelbeRia).PositionSecndManufacturer, _
                        connection, transaction)
                End If
                If localModelCode Then
                    myCommand.Parameters.Item("SECNDMODELCODE").Value = localModelCode
                Else
                    myCommand.Parameters.Item("SECNDMODELCODE").Value = DBNull.Value
                End If

                localModelCode = 0
                If Not String.IsNullOrEmpty(DirectCast(instruFun, PrivoTia.PelbeRia).PositionTertModel) AndAlso _
                    Not String.IsNullOrEmpty(DirectCast(instruFun, PrivoTia.PelbeRia).PositionTertManufacturer) Then
                    localModelCode = DbIODevice.GetDeviceModelCode( _
                        DirectCast(instruFun, PrivoTia.PelbeRia).PositionTertModel, _
                        DirectCast(instruFun, PrivoTia.PelbeRia).PositionTertManufacturer, _
                        connection, transaction)
                End If
                If localModelCode Then
                    myCommand.Parameters.Item("TERTMODELCODE").Value = localModelCode
                Else
                    myCommand.Parameters.Item("TERTMODELCODE").Value = DBNull.Value
                End If

                ' Unlike the model, plant and owner codes, the pick-up results are stored exactly
                ' as GetPickUpRelation returns them, with no mapping from 0 to NULL.
                myCommand.Parameters.Item("PMEDCODE").Value = _
                DbIOGeneral.GetPickUpRelation(DirectCast(instruFun, PrivoTia.PelbeRia).PositionPMedium, _
                                                        "PMEDIUM", "VALUE", "CODE", connection, transaction)
                myCommand.Parameters.Item("PCONCODE").Value = _
                DbIOGeneral.GetPickUpRelation(DirectCast(instruFun, PrivoTia.PelbeRia).PositionPConnection, _
                                                        "PCONNECT", "VALUE", "CODE", connection, transaction)


                If Not DirectCast(instruFun, PrivoTia.PelbeRia).PositionNote Is Nothing AndAlso DirectCast(instruFun, PrivoTia.PelbeRia).PositionNote.Length > 0 Then
                    myCommand.Parameters.Item("NOTE").Value = DirectCast(instruFun, PrivoTia.PelbeRia).PositionNote
                Else
                    myCommand.Parameters.Item("NOTE").Value = DBNull.Value
                End If

                ' The owner is resolved by name; an empty name or an unknown one (code 0) stores
                ' NULL. The owner group below follows the same rule.
                If Not DirectCast(instruFun, PrivoTia.PelbeRia).PositionOwner Is Nothing AndAlso DirectCast(instruFun, PrivoTia.PelbeRia).PositionOwner.Length > 0 Then
                    Dim localPersonCode As Integer = 0
                    localPersonCode = DbIOPerson.GetPersonCodeByName(DirectCast(instruFun, PrivoTia.PelbeRia).PositionOwner, connection, transaction)
                    If localPersonCode = 0 Then
                        myCommand.Parameters.Item("OWNERPERSONCODE").Value = DBNull.Value
                    Else
                        myCommand.Parameters.Item("OWNERPERSONCODE").Value = localPersonCode
                    End If
                Else
                    myCommand.Parameters.Item("OWNERPERSONCODE").Value = DBNull.Value
                End If

                If Not DirectCast(instruFun, PrivoTia.PelbeRia).PositionOwnerGroup Is Nothing AndAlso DirectCast(instruFun, PrivoTia.PelbeRia).PositionOwnerGroup.Length > 0 Then
                    Dim localPersonGroupCode As Integer = 0
                    localPersonGroupCode = DbIOPerson.GetPersonGroupCode(DirectCast(instruFun, PrivoTia.PelbeRia).PositionOwnerGroup, connection, transaction)
                    If localPersonGroupCode = 0 Then
                        myCommand.Parameters.Item("OWNERGROUPCODE").Value = DBNull.Value
                    Else
                        myCommand.Parameters.Item("OWNERGROUPCODE").Value = localPersonGroupCode
                    End If
                Else
                    myCommand.Parameters.Item("OWNERGROUPCODE").Value = DBNull.Value
                End If


            Else
                ' For types other than PelbeRia, every field that only PelbeRia supplies is set to
                ' NULL so no parameter keeps a stale value.
                myCommand.Parameters.Item("PRIMMODELCODE").Value = DBNull.Value
                myCommand.Parameters.Item("SECNDMODELCODE").Value = DBNull.Value
                myCommand.Parameters.Item("TERTMODELCODE").Value = DBNull.Value
                myCommand.Parameters.Item("PMEDCODE").Value = DBNull.Value
                myCommand.Parameters.Item("PCONCODE").Value = DBNull.Value
                myCommand.Parameters.Item("NOTE").Value = DBNull.Value
                myCommand.Parameters.Item("OWNERGROUPCODE").Value = DBNull.Value
                myCommand.Parameters.Item("OWNERPERSONCODE").Value = DBNull.Value
            End If

            'User defined fields
            If Not instruFun.PositionUFText1 Is Nothing AndAlso instruFun.PositionUFText1.Length > 0 Then
                myCommand.Parameters.Item("UFTEXT1").Value = instruFun.PositionUFText1
            Else
                myCommand.Parameters.Item("UFTEXT1").Value = DBNull.Value
            End If
            If Not instruFun.PositionUFText2 Is Nothing AndAlso instruFun.PositionUFText2.Length > 0 Then
                myCommand.Parameters.Item("UFTEXT2").Value = instruFun.PositionUFText2
            Else
                myCommand.Parameters.Item("UFTEXT2").Value = DBNull.Value
            End If
            If Not instruFun.PositionUFText3 Is Nothing AndAlso instruFun.PositionUFText3.Length > 0 Then
                myCommand.Parameters.Item("UFTEXT3").Value = instruFun.PositionUFText3
            Else
                myCommand.Parameters.Item("UFTEXT3").Value = DBNull.Value
            End If
            If Not instruFun.PositionUFText4 Is Nothing AndAlso instruFun.PositionUFText4.Length > 0 Then
                myCommand.Parameters.Item("UFTEXT4").Value = instruFun.PositionUFText4
            Else
                myCommand.Parameters.Item("UFTEXT4").Value = DBNull.Value
            End If
            If Not instruFun.PositionUFText5 Is Nothing AndAlso instruFun.PositionUFText5.Length > 0 Then
                myCommand.Parameters.Item("UFTEXT5").Value = instruFun.PositionUFText5
            Else
                myCommand.Parameters.Item("UFTEXT5").Value = DBNull.Value
            End If
            ' The check values are passed as they are, with no NULL mapping, into UnsignedTinyInt
            ' parameters.
            myCommand.Parameters.Item("UFBOOLEAN1").Value = instruFun.PositionUFCheck1
            myCommand.Parameters.Item("UFBOOLEAN2").Value = instruFun.PositionUFCheck2
            myCommand.Parameters.Item("UFBOOLEAN3").Value = instruFun.PositionUFCheck3
            myCommand.Parameters.Item("UFBOOLEAN4").Value = instruFun.PositionUFCheck4
            myCommand.Parameters.Item("UFBOOLEAN5").Value = instruFun.PositionUFCheck5

            ' Clearing myCommand only drops the local reference; cmdInsertPosition keeps the
            ' command and its parameter values for the next call.
            myCommand.ExecuteNonQuery()
            myCommand = Nothing
            '-----Get the new poscode
            cmdGetPosCode.Connection = DirectCast(connection, OleDbConnection)
            cmdGetPosCode.Transaction = DirectCast(transaction, OleDbTransaction)
            cmdGetPosCode.Parameters.Item("POSID").Value = instruFun.PositionID
            ' The new POSCODE is read back by POSID in the same transaction, so it sees the row
            ' that was just inserted. Everything after this line needs that code.
            localPosCode = CInt(cmdGetPosCode.ExecuteScalar())

            '-----Plant assignment
            If localPlantCode Then InheritPositionPlantAccessibility(localPlantCode, localPosCode, connection, transaction)

            '-----Document Links
            If (TypeOf (instruFun) Is PrivoTia.PelbeRia) Then
                ' Document links are stored only for PelbeRia. They are converted with the new
                ' POSCODE as parent, so this step has to come after the read-back.
                If DirectCast(instruFun, PrivoTia.PelbeRia).PositionDocumentLinks IsNot Nothing AndAlso _
                    DirectCast(instruFun, PrivoTia.PelbeRia).PositionDocumentLinks.Count > 0 Then
                    Dim documentLinks() As ValleRo.RenleRo.DocumentLink = DbIOGeneral.ConvertDocumentLinks(ValtaRa.Constants.ParentTypes.position, _
                                            localPosCode, DirectCast(instruFun, PrivoTia.PelbeRia).PositionDocumentLinks)
                    If Not documentLinks Is Nothing AndAlso documentLinks.Length > 0 Then
                        DbIOGeneral.AddDocumentList(documentLinks, connection, transaction)
                    End If
                End If
            End If
        End If
        Return localPosCode
    End Function

    ''' <summary>
    ''' Adds access rows and keeps any the position already has. To replace the access list instead
    ''' of adding to it, clear it first with RemovePositionAccessibility.
    ''' </summary>
    Public Sub InheritPositionPlantAccessibility( _
                      ByVal plantCode As Integer, _
                      ByVal posCode As Integer, _
                      ByVal connection As IDbConnection, _
                      ByVal transaction As IDbTransaction)
        Dim SqlCmd As New System.Text.StringBuilder
        Try
            ' Copies each group that has access to the plant into the position's access list, one
            ' row per PLANTACCESSIBILITY row. A plant with no groups inserts nothing. Errors are
            ' passed on to the caller.
            SqlCmd.Append("INSERT INTO POSITIONACCESSIBILITY (POSCODE, PGRPCODE) SELECT ")
            ' This first marker sits in the SELECT list, so every copied row receives posCode as a
            ' constant.
            SqlCmd.Append("?")
            SqlCmd.Append(", PGRPCODE FROM PLANTACCESSIBILITY ")
            SqlCmd.Append(" WHERE PLANTCODE = ")
            SqlCmd.Append("?")
            Dim myCommand As New OleDb.OleDbCommand(SqlCmd.ToString, _
                              DirectCast(connection, OleDbConnection), DirectCast(transaction, OleDbTransaction))
            ' Parameters must be added in marker order, POSCODE then PLANTCODE, because OleDb
            ' binds them by position.
            myCommand.Parameters.Add("POSCODE", OleDbType.Integer).Value = posCode
            myCommand.Parameters.Add("PLANTCODE", OleDbType.Integer).Value = plantCode
            myCommand.ExecuteNonQuery()
            myCommand.Dispose()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' A position with no access rows deletes nothing and raises no error.
    ''' </summary>
    Public Sub RemovePositionAccessibility( _
                      ByVal posCode As Integer, _
                      ByVal connection As IDbConnection, _
                      ByVal transaction As IDbTransaction)
        Dim SqlCmd As New System.Text.StringBuilder
        Try
            ' Deletes every access row of the position. Errors are passed on to the caller, the
            ' same as in InheritPositionPlantAccessibility.
            SqlCmd.Append("DELETE POSITIONACCESSIBILITY ")
            SqlCmd.Append("WHERE POSCODE = ")
            SqlCmd.Append("?")
            Dim myCommand As New OleDb.OleDbCommand(SqlCmd.ToString, _
                              DirectCast(connection, OleDbConnection), DirectCast(transaction, OleDbTransaction))
            myCommand.Parameters.Add("POSCODE", OleDbType.Integer).Value = posCode
            myCommand.ExecuteNonQuery()
            myCommand.Dispose()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as the existence check in InsertPosition; returns 0 when the POSID has no row.
    ''' </summary>
    Public Function GetPosCode(ByVal posID As String, _
                              ByVal connection As IDbConnection, _
                              ByVal transaction As IDbTransaction) As Integer
        '-----Get the new poscode
        cmdGetPosCode.Connection = DirectCast(connection, OleDbConnection)
        cmdGetPosCode.Transaction = DirectCast(transaction, OleDbTransaction)
        cmdGetPosCode.Parameters.Item("POSID").Value = posID
        Return CInt(cmdGetPosCode.ExecuteScalar())
    End Function


    ''' <summary>
    ''' Changes the WORKORDER of every POSITIONHISTORY row with the given EVENTCODE; if none match,
    ''' nothing changes.
    ''' </summary>
    Public Sub SetPositionWONumberHistory(ByVal eventCode As Integer, ByVal woNumber As String, _
                                                  ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        Dim myCommand As OleDbCommand

        myCommand = cmdSetPositionWONumberHistory
        myCommand.Connection = DirectCast(connection, OleDbConnection)
        myCommand.Transaction = DirectCast(transaction, OleDbTransaction)

        myCommand.Parameters.Item("WORKORDER").Value = woNumber
        ' The Original row version set on this parameter matters only for data-adapter use; here
        ' the value is assigned directly.
        myCommand.Parameters.Item("EVENTCODE").Value = eventCode
        myCommand.ExecuteNonQuery()
    End Sub

#End Region

#Region "   Is Approved"

    ''' <summary>
    ''' Runs without a transaction. No row or a NULL value gives False. An OleDbException is written
    ''' to the console and passed on to the caller.
    ''' </summary>
    Public Function IsApproved(ByVal sPosID As String, ByVal connection As IDbConnection) As Boolean
        Dim isApprovedBit As Object
        Dim isApprovedResult As Boolean

        ' Only the connection is assigned; this method never sets a transaction on cmdIsApproved.
        Me.cmdIsApproved.Connection = DirectCast(connection, OleDbConnection)
        isApprovedResult = False
        Try
            Me.cmdIsApproved.Parameters.Item("POSID").Value = sPosID
            isApprovedBit = Me.cmdIsApproved.ExecuteScalar()
            ' CBool turns any non-zero value into True, so 1 gives True and 0 gives False.
            If Not isApprovedBit Is Nothing AndAlso Not isApprovedBit Is System.DBNull.Value Then isApprovedResult = CBool(isApprovedBit)
        Catch ex As OleDbException
            System.Console.WriteLine(ex)
            Throw
        End Try

        Return isApprovedResult

    End Function

#End Region

End Class
