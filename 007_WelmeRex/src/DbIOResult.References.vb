' Builds and runs OleDb queries that fetch the calibrators and calibration modules referenced by a
' set of result points, for transmitter, switch or weight-scale records. Each public function maps
' the type string to a reference table, its result-point and equipment key columns and optional
' extra columns. It then walks the supplied reader and turns each row's CODE into one OR-ed filter
' term. Both functions consume the reader fully and fill a new DataSet through the given
' connection, which must be an OleDbConnection.
Imports ValtaRa.AppData
Imports PrivoTia.AppDataExt
Imports ValleRo.AppDef
Imports AldeNex
Imports AldeNex.Aux
Imports AldeNex.ReadDb
Imports TalbedexLang.TalbedexLangStr
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Text
Partial Public Class DbIOResult
    Inherits Component

#Region " GET ALL METHODS "

    ''' <summary>
    ''' Gets the dataset of calibrator references.
    ''' </summary>
    ''' <param name="dbReader">Any sql data reader located at some element.</param>
    ''' <param name="type">CRSFM type.</param>
    ''' <returns>dataset </returns>
    ''' <remarks>
    ''' Revision history:
    ''' 
    ''' AUG 09, 2019 Started 5.0 - Now includes Manufacturer 
    ''' </remarks>
    Public Function GetAllCalibratorReferences(ByVal dbReader As IDataReader, _
                                               ByVal type As String, _
                                               ByVal connection As IDbConnection) As DataSet

        ' These are table and column fragments filled by the type switch. isSPTarget and
        ' moduleUncertaintyCol carry their own trailing comma, so each can be spliced into the
        ' SELECT list or left empty without breaking it.
        Dim switchResultPointRS = ""
        Dim switchResultPointCode = ""
        Dim isSPTarget = ""
        Dim switchCalibratorCode = ""
        Dim moduleUncertaintyCol = ""

        ' XMTR and SWITCH differ only in the reference table, the result-point column and the flag
        ' column. WI uses the scale weight table keyed by weight set and selects no flag or
        ' uncertainty column.
        Select Case type
            Case "XMTR"
                switchResultPointRS = "REGULARRESULTPOINTREFERENCES"
                switchResultPointCode = "REGULARRESULTPOINTCODE"
                isSPTarget = "RR.ISINPUTPOINT,"
                switchCalibratorCode = "CALIBRATORCODE"
                moduleUncertaintyCol = "RR.MODULEUNCERTAINTY,"
            Case "SWITCH"
                switchResultPointRS = "SWITCHRESULTPOINTREFERENCES"
                switchResultPointCode = "SWITCHRESULTPOINTCODE"
                isSPTarget = "RR.ISSETPOINT,"
                switchCalibratorCode = "CALIBRATORCODE"
                moduleUncertaintyCol = "RR.MODULEUNCERTAINTY,"
            Case "WI"
                switchResultPointRS = "SCALEWEIGHT"
                switchResultPointCode = "SCALERESULTPOINTCODE"
                isSPTarget = ""
                switchCalibratorCode = "WEIGHTSETCODE"
                moduleUncertaintyCol = ""
        End Select

        Dim count As Integer = 0
        Dim ds As New DataSet
        Dim SQL As New StringBuilder

        With SQL
            ' For WI the two empty fragments collapse the list to RR.SCALERESULTPOINTCODE,
            ' CALIBRATOR.SERNO, CALMODEL.MODEL and MANUFACTURER.
            .Append("SELECT RR." & switchResultPointCode & ", " & _
                          moduleUncertaintyCol & " " & _
                          isSPTarget & " CALIBRATOR.SERNO, CALMODEL.MODEL, MANUFACTUR.NAME AS MANUFACTURER ")
            .Append("FROM MANUFACTUR ")
            .Append("INNER JOIN CALMODEL ON MANUFACTUR.CODE = CALMODEL.MANUFCODE ")
            ' The right outer join keeps calibrators that have no model or manufacturer, leaving
            ' MODEL and MANUFACTURER null. The inner join that follows then keeps only calibrators
            ' referenced by the result-point table.
            .Append("RIGHT OUTER JOIN CALIBRATOR ON CALMODEL.CODE = CALIBRATOR.CALMODELCODE ")
            .Append("INNER JOIN " & switchResultPointRS & " RR ON RR." & switchCalibratorCode & " = CALIBRATOR.CODE ")

            ' Each reader row adds one term: rows with CODE 5 and 9 under XMTR give WHERE
            ' (RR.REGULARRESULTPOINTCODE = 5 ) OR (RR.REGULARRESULTPOINTCODE = 9 ). With no rows,
            ' no WHERE is written and every referenced calibrator is returned. The caller's reader
            ' is left exhausted.
            While dbReader.Read()
                If count = 0 Then
                    .Append("WHERE " & _
                            "(RR." & switchResultPointCode & " = " & ReadDb.GetInt32(dbReader, "CODE").ToString & " ) ")
                Else
                    .Append("OR " & _
                            "(RR." & switchResultPointCode & " = " & ReadDb.GetInt32(dbReader, "CODE").ToString & " ) ")
                End If

                count += 1
            End While
        End With


        ' The cast throws if the connection is not an OleDbConnection. Fill opens a closed
        ' connection for the call and closes it again, and it places the rows in a table named
        ' Table.
        Dim da As New OleDbDataAdapter(SQL.ToString, CType(connection, OleDbConnection))
        da.Fill(ds)
        da.Dispose()

        Return ds

    End Function

    ''' <summary>
    ''' Gets the dataset of calibration module references.
    ''' </summary>
    ''' <param name="dbReader">Any sql data reader located at some element.</param>
    ''' <param name="type">CRSFM type.</param>
    ''' <returns>dataset </returns>
    ''' <remarks>
    ''' Revision history:
    ''' 
    ''' AUG 06, 2019 Added CALMODULE.CODE
    ''' </remarks>
    Public Function GetAllModuleReferences(ByVal dbReader As IDataReader, _
                                           ByVal type As String, _
                                           ByVal connection As IDbConnection) As DataSet

        Dim switchResultPointRS = ""
        Dim switchResultPointCode = ""
        Dim isSPTarget = ""
        Dim switchModuleCode = ""
        Dim moduleUncertaintyCol = ""

        Select Case type
            Case "XMTR"
                switchResultPointRS = "REGULARRESULTPOINTREFERENCES"
                switchResultPointCode = "REGULARRESULTPOINTCODE"
                isSPTarget = "RR.ISINPUTPOINT,"
                switchModuleCode = "CALMODULECODE"
                moduleUncertaintyCol = "RR.MODULEUNCERTAINTY,"
            Case "SWITCH"
                switchResultPointRS = "SWITCHRESULTPOINTREFERENCES"
                switchResultPointCode = "SWITCHRESULTPOINTCODE"
                isSPTarget = "RR.ISSETPOINT,"
                switchModuleCode = "CALMODULECODE"
                moduleUncertaintyCol = "RR.MODULEUNCERTAINTY,"
            Case "WI"
                switchResultPointRS = "SCALEWEIGHT"
                switchResultPointCode = "SCALERESULTPOINTCODE"
                isSPTarget = ""
                switchModuleCode = "WEIGHTCODE"
                moduleUncertaintyCol = ""
        End Select

        Dim count As Integer = 0
        Dim ds As New DataSet
        Dim SQL As New StringBuilder

        With SQL
            .Append("SELECT RR." & switchResultPointCode & ", " & _
                          moduleUncertaintyCol & " " & _
                          isSPTarget & " CALMODULE.CODE, CALMODULE.SERNO, MODULEMODEL.MODEL, MANUFACTUR.NAME AS MANUFACTURER ")
            ' Unlike the calibrator query, all joins here are inner, so a module lacking a model
            ' or manufacturer row is not returned.
            .Append("FROM CALMODULE ")
            .Append("INNER JOIN MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE ")
            .Append("INNER JOIN MANUFACTUR ON MODULEMODEL.MANUFCODE = MANUFACTUR.CODE ")
            ' For WI, WEIGHTCODE links the scale weight row directly to CALMODULE.CODE, while the
            ' other types use CALMODULECODE.
            .Append("INNER JOIN " & switchResultPointRS & " RR ON RR." & switchModuleCode & " = CALMODULE.CODE ")

            ' Filter building matches the calibrator query: the CODE column of each reader row
            ' becomes one OR-ed equality on the result-point column, and an empty reader leaves
            ' the query unfiltered.
            While dbReader.Read()
                If count = 0 Then
                    .Append("WHERE " & _
                            "(RR." & switchResultPointCode & " = " & ReadDb.GetInt32(dbReader, "CODE").ToString & " ) ")
                Else
                    .Append("OR " & _
                            "(RR." & switchResultPointCode & " = " & ReadDb.GetInt32(dbReader, "CODE").ToString & " ) ")
                End If

                count += 1
            End While
        End With


        ' The adapter is disposed right after Fill, and the returned DataSet holds the selected
        ' rows, including CALMODULE.CODE for each matched module.
        Dim da As New OleDbDataAdapter(SQL.ToString, CType(connection, OleDbConnection))
        da.Fill(ds)
        da.Dispose()

        Return ds

    End Function

#End Region


End Class
