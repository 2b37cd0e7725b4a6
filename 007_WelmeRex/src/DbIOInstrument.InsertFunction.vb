' Inserts an instrument function row and the rows that depend on it, all through a caller-supplied
' OLE DB connection and transaction. InsertFunction attaches the new function to either a position
' or a device. It picks a channel number when none is set, fills and runs the insert command, then
' finds the new key with GetFuncCode. With that key it writes document links, the input, output
' and supply entities, scale data and user-defined transfer points. insertFunctionTemplate fills a
' template row the same way without an owner, reads its key through cmdGetLastAddedFuncCode and
' writes entities and scale data. The command objects are class members reused on every call, so
' each call rebinds connection and transaction before executing.
Option Strict On
Option Explicit On 
Imports System.Data.OleDb
Imports AldeNex.Helpers
Imports BwDbCache.OdbDbCache
Imports ValtaRa.Constants
Imports ValtaRa

Imports ValleRo
Imports TalbedexLang.MsgHelper
Imports PrivoTia
Imports ValtaRa.Utilities

Partial Public Class DbIOInstrument
    Inherits System.ComponentModel.Component



    ''' <summary>
    ''' Code is a position code when pos is True and a device code otherwise. Measurement units
    ''' created while inserting the input, output and supply entities are appended to NewMeasUnits
    ''' for the caller. The return value is the key of the new function row, looked up after the
    ''' insert rather than returned by it.
    ''' </summary>
    Public Function InsertFunction(ByVal instruFunc As InstrumentFunction, ByVal Code As Integer, ByVal pos As Boolean, ByRef NewMeasUnits As ArrayList, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction, ByVal CalInfo As GetDefaultCalibrationInfo) As Integer

        Dim funcCode As Integer
        Dim insertedMeasUnit As Object
        Dim nextChannelNumber As Integer

        ' #197
        If instruFunc.ChannelNumber = 0 Then
            ' GetMAXChannelNumber returns 0 when the owner has no function yet, or when
            ' the channel read cannot be converted, so the new function then gets channel 1.
            nextChannelNumber = GetMAXChannelNumber(Code, pos, connection, transaction)
            ' The chosen number is written back onto instruFunc, not only into the parameter,
            ' because GetFuncCode below finds the new row by owner and channel; for example a
            ' returned 3 gives the new function channel 4.
            instruFunc.ChannelNumber = nextChannelNumber + 1
        End If

        ' The insert command is a reused member, so its parameters are cleared before this call's
        ' values are bound.
        ClearParameters(cmdInsertFunction.Parameters)

        With cmdInsertFunction

            ' The CType casts require OLE DB objects; a connection or transaction from another
            ' provider makes these casts throw InvalidCastException.
            .Connection = CType(connection, OleDbConnection)
            .Transaction = CType(transaction, OleDbTransaction)
            ' Exactly one owner column is filled and the other is set to database null, so the row
            ' belongs either to a position or to a device.
            If pos Then
                .Parameters("POSCODE").Value = Code
                .Parameters("DEVCODE").Value = System.DBNull.Value
            Else
                .Parameters("POSCODE").Value = System.DBNull.Value
                .Parameters("DEVCODE").Value = Code
            End If
            .Parameters("CHANNELNUMBER").Value = instruFunc.ChannelNumber
            'Wenn kein Name object (Function) oder Namen Leer oder nothing Gebe Default Namen an Oberfläche nach unten...
            If instruFunc.Name Is Nothing Or instruFunc.Name = "" Then
                .Parameters("NAME").Value = CalInfo.getFunction
            Else
                .Parameters("NAME").Value = instruFunc.Name
            End If
            'Wenn keine Abkürzung von Object (Function) ist Leer oder nothing Gebe Default Abkürzung an Oberfläche nach unten...
            If instruFunc.Abbrn Is Nothing Or instruFunc.Abbrn = "" Then
                .Parameters("ABBREVIATION").Value = CalInfo.getFuncAbbr
            Else
                .Parameters("ABBREVIATION").Value = instruFunc.Abbrn
            End If

            ' Now is local time, so LASTMODIFYTIME is stored in the machine's local clock.
            .Parameters("LASTMODIFYTIME").Value = Now
            .Parameters("STATUS").Value = 0
            ' Enum values are stored as their integer codes, so renumbering these enums would
            ' change the meaning of existing rows.
            .Parameters("EVENTCLASSCODE").Value = CInt(instruFunc.EventClass)
            .Parameters("REPEATABILITYFORMULACODE").Value = CInt(instruFunc.RepeatabilityFormula)

            If Not instruFunc.Relationship Is Nothing Then
                .Parameters("TRANSFCODE").Value = CInt(instruFunc.Relationship.TrFunType)
            Else
                .Parameters("TRANSFCODE").Value = DBNull.Value
            End If

            ' Only non-switch functions get a polynomial degree, always PolyDegrees.First on
            ' insert; switch functions store null.
            If Not instruFunc.IsSwitch Then
                .Parameters("POLYDEGREECODE").Value = PolyDegrees.First
            Else
                .Parameters("POLYDEGREECODE").Value = DBNull.Value
            End If

            'Switch Spezifische Werte SWSETPOINT, SWRESETPOINT, SWDEADBAND
            If TypeOf instruFunc.Output Is IOBlockState Then
                'NOTE ggf. sind die Werte nicht gesetzt und müssen dann mit DBNull wieder initialisiert werden...
                If CType(instruFunc.Output, IOBlockState).SetPoint.IsIllegalValue Then
                    .Parameters("SWSETPOINT").Value = DBNull.Value
                Else
                    .Parameters("SWSETPOINT").Value = CType(instruFunc.Output, IOBlockState).SetPoint.Reading
                End If
                .Parameters("SWSETACTION").Value = CType(instruFunc.Output, IOBlockState).SetState
                If CType(instruFunc.Output, IOBlockState).ReSetPoint.IsIllegalValue Then
                    .Parameters("SWRESETPOINT").Value = DBNull.Value
                Else
                    .Parameters("SWRESETPOINT").Value = CType(instruFunc.Output, IOBlockState).ReSetPoint.Reading
                End If
                If CType(instruFunc.Output, IOBlockState).SetPoint.IsIllegalValue Or CType(instruFunc.Output, IOBlockState).ReSetPoint.IsIllegalValue Then
                    .Parameters("SWDEADBAND").Value = DBNull.Value
                Else
                    ' The deadband is set point minus reset point, for example 10.5 and 9.0 give
                    ' 1.5; a reset point above the set point gives a negative value, and an
                    ' illegal value on either side stores null.
                    .Parameters("SWDEADBAND").Value = CType(instruFunc.Output, IOBlockState).SetPoint.Reading - CType(instruFunc.Output, IOBlockState).ReSetPoint.Reading
                End If
            End If


            'userFields
            If instruFunc.InstrumentUFText1 IsNot Nothing AndAlso instruFunc.InstrumentUFText1.Length > 0 Then
                .Parameters("UFTEXT1").Value = instruFunc.InstrumentUFText1
            Else
                .Parameters("UFTEXT1").Value = System.DBNull.Value
            End If
            If instruFunc.InstrumentUFText2 IsNot Nothing AndAlso instruFunc.InstrumentUFText2.Length > 0 Then
                .Parameters("UFTEXT2").Value = instruFunc.InstrumentUFText2
            Else
                .Parameters("UFTEXT2").Value = System.DBNull.Value
            End If
            If instruFunc.InstrumentUFText3 IsNot Nothing AndAlso instruFunc.InstrumentUFText3.Length > 0 Then
                .Parameters("UFTEXT3").Value = instruFunc.InstrumentUFText3
            Else
                .Parameters("UFTEXT3").Value = System.DBNull.Value
            End If
            If instruFunc.InstrumentUFText4 IsNot Nothing AndAlso instruFunc.InstrumentUFText4.Length > 0 Then
                .Parameters("UFTEXT4").Value = instruFunc.InstrumentUFText4
            Else
                .Parameters("UFTEXT4").Value = System.DBNull.Value
            End If
            If instruFunc.InstrumentUFText5 IsNot Nothing AndAlso instruFunc.InstrumentUFText5.Length > 0 Then
                .Parameters("UFTEXT5").Value = instruFunc.InstrumentUFText5
            Else
                .Parameters("UFTEXT5").Value = System.DBNull.Value
            End If
            ' The check flags are written as they are, with no null case.
            .Parameters("UFBOOLEAN1").Value = instruFunc.InstrumentUFCheck1
            .Parameters("UFBOOLEAN2").Value = instruFunc.InstrumentUFCheck2
            .Parameters("UFBOOLEAN3").Value = instruFunc.InstrumentUFCheck3
            .Parameters("UFBOOLEAN4").Value = instruFunc.InstrumentUFCheck4
            .Parameters("UFBOOLEAN5").Value = instruFunc.InstrumentUFCheck5

            ' Only PelbeRia functions carry an initial count and a note. An initial count of zero
            ' or less is stored as null, and CALCNT starts at 0 for every inserted function.
            If TypeOf instruFunc Is PelbeRia Then
                If (CType(instruFunc, PelbeRia).InitCalcCount > 0) Then
                    .Parameters("INITCCNT").Value = CType(instruFunc, PelbeRia).InitCalcCount
                Else
                    .Parameters("INITCCNT").Value = DBNull.Value
                End If
                .Parameters("CALCNT").Value = 0

                If (CType(instruFunc, PelbeRia).InstrumentNote IsNot Nothing AndAlso CType(instruFunc, PelbeRia).InstrumentNote.Length > 0) Then
                    .Parameters("NOTE").Value = CType(instruFunc, PelbeRia).InstrumentNote
                Else
                    .Parameters("NOTE").Value = DBNull.Value
                End If
            Else
                .Parameters("INITCCNT").Value = DBNull.Value
                .Parameters("CALCNT").Value = 0
                .Parameters("NOTE").Value = DBNull.Value
            End If

            .ExecuteNonQuery()

        End With

        ' The key lookup runs inside the same transaction, so it sees the uncommitted row just
        ' inserted.
        funcCode = GetFuncCode(pos, Code, instruFunc.ChannelNumber, connection, transaction)

        If TypeOf instruFunc Is PelbeRia Then

            If (CType(instruFunc, PelbeRia).InstrumentDocumentLinks IsNot Nothing AndAlso CType(instruFunc, PelbeRia).InstrumentDocumentLinks.Count > 0) Then

                'add document links
                Dim linksToDB As ValleRo.RenleRo.DocumentLink()

                ' Links are converted against the new key with the FUNC parent type and written
                ' only when the conversion yields a non-empty array.
                With New DbIOGeneral
                    linksToDB = .ConvertDocumentLinks(ParentTypes.FUNC, funcCode, CType(instruFunc, PelbeRia).InstrumentDocumentLinks)
                    If linksToDB Is Nothing OrElse linksToDB.Length() = 0 Then
                        'nothing todo
                    Else
                        .AddDocumentList(linksToDB, connection, transaction)
                    End If

                End With

            End If

        End If

        ' Categories are settled before the entity inserts below, which read their data from
        ' instruFunc.
        DetermineCategoriesIfUndefined(instruFunc)

        ' insertedMeasUnit is reset before each entity insert so that a unit returned for one
        ' block is not added again for the next.
        insertedMeasUnit = Nothing
        InsertIntoEntity(instruFunc.Input, funcCode, insertedMeasUnit, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        If Not insertedMeasUnit Is Nothing Then NewMeasUnits.Add(insertedMeasUnit)

        insertedMeasUnit = Nothing
        InsertIntoEntity(instruFunc.Output, funcCode, insertedMeasUnit, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        ' The output's new unit is not collected when the input block is an IOBlockCheckList.
        If Not TypeOf instruFunc.Input Is IOBlockCheckList AndAlso Not insertedMeasUnit Is Nothing Then NewMeasUnits.Add(insertedMeasUnit)

        insertedMeasUnit = Nothing
        InsertIntoEntity(instruFunc.Supply, funcCode, insertedMeasUnit, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        If Not insertedMeasUnit Is Nothing Then NewMeasUnits.Add(insertedMeasUnit)

        ' A scale row is written only when the function is a scale and a scale instrument is
        ' attached.
        If instruFunc.IsScale Then
            If Not instruFunc.ScaleInstrument Is Nothing Then _
                InsertIntoFuncScale(instruFunc.ScaleInstrument, funcCode, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        End If

        If Not instruFunc.Relationship Is Nothing Then
            ' Transfer function points are saved only for the UserSpecific type, and the
            ' relationship is then cast to TrUserDefinedCalPoints to read them.
            If instruFunc.Relationship.TrFunType = TrFunTypes.UserSpecific Then
                SaveUserDefinedTransferFunctionPoints(funcCode, CType(instruFunc.Relationship, TrUserDefinedCalPoints).TransferFunctionPoints, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
            End If
        End If

        Return funcCode

    End Function

    ''' <summary>
    ''' Inserts a template function that has no position or device owner. It differs from
    ''' InsertFunction in several ways: user texts, notes, initial count, document links and
    ''' transfer points are not written, and the user check flags are always False. Measurement
    ''' units created by the entity inserts are not reported back. The return value is the key read
    ''' from cmdGetLastAddedFuncCode.
    ''' </summary>
    Public Function insertFunctionTemplate(ByVal instruFunc As InstrumentFunction, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction, ByVal CalInfo As GetDefaultCalibrationInfo) As Integer

        Dim funcCode As Integer
        Dim insertedMeasUnit As Object

        ' #197
        If instruFunc.ChannelNumber = 0 Then
            ' A template has no owner whose channels could be searched, so a missing channel
            ' number simply becomes 1.
            instruFunc.ChannelNumber = 1
        End If

        ' Like the function insert command, the template command is reused, so its parameters are
        ' cleared first.
        ClearParameters(cmdInsertFunctionTemplate.Parameters)

        With cmdInsertFunctionTemplate

            .Connection = CType(connection, OleDbConnection)
            .Transaction = CType(transaction, OleDbTransaction)
            .Parameters("CHANNELNUMBER").Value = instruFunc.ChannelNumber
            'Wenn kein Name object (Function) oder Namen Leer oder nothing Gebe Default Namen an Oberfläche nach unten...
            If instruFunc.Name Is Nothing Or instruFunc.Name = "" Then
                .Parameters("NAME").Value = CalInfo.getFunction
            Else
                .Parameters("NAME").Value = instruFunc.Name
            End If
            'Wenn keine Abkürzung von Object (Function) ist Leer oder nothing Gebe Default Abkürzung an Oberfläche nach unten...
            If instruFunc.Abbrn Is Nothing Or instruFunc.Abbrn = "" Then
                .Parameters("ABBREVIATION").Value = CalInfo.getFuncAbbr
            Else
                .Parameters("ABBREVIATION").Value = instruFunc.Abbrn
            End If

            .Parameters("LASTMODIFYTIME").Value = Now
            .Parameters("STATUS").Value = 0
            .Parameters("EVENTCLASSCODE").Value = CInt(instruFunc.EventClass)
            .Parameters("REPEATABILITYFORMULACODE").Value = CInt(instruFunc.RepeatabilityFormula)

            If Not instruFunc.Relationship Is Nothing Then
                .Parameters("TRANSFCODE").Value = CInt(instruFunc.Relationship.TrFunType)
            Else
                .Parameters("TRANSFCODE").Value = DBNull.Value
            End If

            If Not instruFunc.IsSwitch Then
                .Parameters("POLYDEGREECODE").Value = PolyDegrees.First
            Else
                .Parameters("POLYDEGREECODE").Value = DBNull.Value
            End If

            'Switch Spezifische Werte SWSETPOINT, SWRESETPOINT, SWDEADBAND
            If TypeOf instruFunc.Output Is IOBlockState Then
                'NOTE ggf. sind die Werte nicht gesetzt und müssen dann mit DBNull wieder initialisiert werden...
                If CType(instruFunc.Output, IOBlockState).SetPoint.IsIllegalValue Then
                    .Parameters("SWSETPOINT").Value = DBNull.Value
                Else
                    .Parameters("SWSETPOINT").Value = CType(instruFunc.Output, IOBlockState).SetPoint.Reading
                End If
                .Parameters("SWSETACTION").Value = CType(instruFunc.Output, IOBlockState).SetState
                If CType(instruFunc.Output, IOBlockState).ReSetPoint.IsIllegalValue Then
                    .Parameters("SWRESETPOINT").Value = DBNull.Value
                Else
                    .Parameters("SWRESETPOINT").Value = CType(instruFunc.Output, IOBlockState).ReSetPoint.Reading
                End If
                If CType(instruFunc.Output, IOBlockState).SetPoint.IsIllegalValue Or CType(instruFunc.Output, IOBlockState).ReSetPoint.IsIllegalValue Then
                    .Parameters("SWDEADBAND").Value = DBNull.Value
                Else
                    .Parameters("SWDEADBAND").Value = CType(instruFunc.Output, IOBlockState).SetPoint.Reading - CType(instruFunc.Output, IOBlockState).ReSetPoint.Reading
                End If
            End If

            'userFields
            .Parameters("UFBOOLEAN1").Value = False
            ' A template never carries user check values; each flag is stored as False.
            .Parameters("UFBOOLEAN2").Value = False
            .Parameters("UFBOOLEAN3").Value = False
            .Parameters("UFBOOLEAN4").Value = False
            .Parameters("UFBOOLEAN5").Value = False

            ' CALCNT starts at 0 here as well; NOTE and INITCCNT are not assigned for templates.
            .Parameters("CALCNT").Value = 0

            .ExecuteNonQuery()

        End With
        cmdGetLastAddedFuncCode.Connection = CType(connection, OleDbConnection)
        cmdGetLastAddedFuncCode.Transaction = CType(transaction, OleDbTransaction)
        ' The key is read in the same transaction right after the insert, so it depends on nothing
        ' else being inserted in between on this connection.
        funcCode = CType(cmdGetLastAddedFuncCode.ExecuteScalar, Integer)

        DetermineCategoriesIfUndefined(instruFunc)

        ' The same insertedMeasUnit variable is passed to all three entity inserts and is never
        ' read, so no units are collected for templates.
        insertedMeasUnit = Nothing
        InsertIntoEntity(instruFunc.Input, funcCode, insertedMeasUnit, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        InsertIntoEntity(instruFunc.Output, funcCode, insertedMeasUnit, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        InsertIntoEntity(instruFunc.Supply, funcCode, insertedMeasUnit, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        ' Unlike InsertFunction, this branch does not check ScaleInstrument for Nothing before
        ' inserting the scale row.
        If instruFunc.IsScale Then
            InsertIntoFuncScale(instruFunc.ScaleInstrument, funcCode, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        End If

        Return funcCode

    End Function

    ''' <summary>
    ''' Returns the channel number from the first row for the position (pos True) or the device
    ''' (pos False). It returns 0 if there is no row or if a non-database exception occurs,
    ''' including a null CHANNELNUMBER that CType cannot convert. Database errors are rethrown.
    ''' </summary>
    Private Function GetMAXChannelNumber(ByVal Code As Integer, ByVal pos As Boolean, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Integer
        ' The reader is declared outside Try so that Finally can close it on every exit path.
        Dim cmdReader As IDataReader = Nothing
        Try
            Dim ChannelNumber As Integer = 0
            If pos Then
                cmdGetPosMaxChannelNumber.Connection = CType(connection, OleDbConnection)
                cmdGetPosMaxChannelNumber.Transaction = CType(transaction, OleDbTransaction)
                cmdGetPosMaxChannelNumber.Parameters("POSCODE").Value = Code
                cmdReader = cmdGetPosMaxChannelNumber.ExecuteReader
            Else
                cmdGetDevMaxChannelNumber.Connection = CType(connection, OleDbConnection)
                cmdGetDevMaxChannelNumber.Transaction = CType(transaction, OleDbTransaction)
                cmdGetDevMaxChannelNumber.Parameters("DEVCODE").Value = Code
                cmdReader = cmdGetDevMaxChannelNumber.ExecuteReader
            End If
            If cmdReader.Read Then
                ' A database null in CHANNELNUMBER makes this CType throw, which the general Catch
                ' below turns into 0.
                ChannelNumber = CType(cmdReader("CHANNELNUMBER"), Integer)
            End If
            ' The reader is closed here on the normal path; the IsClosed check in Finally then
            ' keeps it from being closed twice.
            If Not cmdReader.IsClosed Then
                cmdReader.Close()
            End If
            Return ChannelNumber
        Catch ex As OleDbException
            ' OLE DB errors are rethrown so the caller that owns the transaction sees database
            ' failures, while any other exception yields channel 0.
            Throw
        Catch ex As Exception
            Return 0
        Finally
            If cmdReader IsNot Nothing AndAlso Not cmdReader.IsClosed Then
                cmdReader.Close()
            End If
        End Try
    End Function
End Class
