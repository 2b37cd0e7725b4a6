' Reads signature rows and calibration graph point rows from the database and turns every column
' value into a RecordObj, returned as one flat array. GetSignatures first loads the column names
' to hide for the SIGNATURE table. It then emits one RecordObj per remaining column of each row,
' tagging each with the count of visible columns. When no rows come back and dummy is set, it
' builds one placeholder row from the column types instead. GetCertificateRegularGraphData picks
' one of two queries by the shared _bScale flag and tags each record with the source name and
' total column count.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ValtaRa
Imports CytaTor.CytaTor
Imports ElreTix.ElreTix
Imports ValleRo.RenleRo
Imports ValleRo.BxData
Imports ValleRo
Imports BxLibCS.BxLibCS
Imports BxLibCS.BxLibCS.BxExceptionLib
Imports PrivoTia.PrivoTia
Imports AldeNex.AldeNex

Partial Public Class ReportServices
    Inherits Component
    Implements ValleRo.IReportServices
#Region " Public Methods "
    Public Function GetSignatures(ByVal dataConnection As IDataConnection,
                                  ByVal eventcode As Integer, ByVal dummy As Boolean) As RecordObj() Implements IReportServices.GetSignatures
        Dim dr As IDataReader = Nothing
        Dim oSignatureArray As New ArrayList
        Dim oDummying As Object
        Dim oExcludeVars As New ArrayList

        ' Only the first table-name parameter carries a value; the other eleven are set to DBNull
        ' so a single table name is passed to the exclusion query.
        cmdSelectExcludeVars.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelectExcludeVars.Parameters("TABLENAME").Value = "SIGNATURE"
        cmdSelectExcludeVars.Parameters("TABLENAME1").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME2").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME3").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME4").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME5").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME6").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME7").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME8").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME9").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME10").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME11").Value = DBNull.Value
        ' Exclusion works by exact string match between these entries and the reader's column
        ' names via ArrayList.Contains.
        oExcludeVars = ReadExcludeVars(cmdSelectExcludeVars.ExecuteReader(CommandBehavior.SingleResult))

        cmdSelSignature.Connection = dataConnection.DbConnection
        cmdSelSignature.Parameters("EVENTCODE").Value = eventcode

        dr = cmdSelSignature.ExecuteReader(CommandBehavior.SingleResult)
        While dr.Read()
            Dim FieldInf As RecordObj
            Dim ifield As Integer = 0
            Dim index As Integer = 0
            ' The first pass counts visible columns so every record of the row gets that count:
            ' with 8 columns and 2 excluded, each of the 6 records gets index 6.
            While ifield < dr.FieldCount
                If oExcludeVars.Contains(dr.GetName(ifield)) = False Then
                    index = index + 1
                End If
                ifield = ifield + 1
            End While
            ifield = 0
            While ifield < dr.FieldCount
                ' The second pass repeats the same exclusion test, so the number of records added
                ' per row equals the count from the first pass.
                If oExcludeVars.Contains(dr.GetName(ifield)) = False Then
                    FieldInf = New RecordObj("Signature", dr.GetName(ifield), dr.GetFieldType(ifield), dr.GetValue(ifield), index)
                    oSignatureArray.Add(FieldInf)
                End If
                ifield = ifield + 1
            End While
        End While

        ' The reader is still open after the last Read returned False, so its column names and
        ' types remain available to build the placeholder row.
        If oSignatureArray.Count = 0 And dummy Then
            Dim FieldInf As RecordObj
            Dim ifield As Integer = 0
            Dim index As Integer = 0
            While ifield < dr.FieldCount
                If oExcludeVars.Contains(dr.GetName(ifield)) = False Then
                    index = index + 1
                End If
                ifield = ifield + 1
            End While
            ifield = 0
            While ifield < dr.FieldCount
                If oExcludeVars.Contains(dr.GetName(ifield)) = False Then
                    ' The placeholder depends on the column's .NET type name: a Decimal column
                    ' gets 123, a Byte gets 1, a DateTime gets the current time, and a String or
                    ' any unlisted type gets "-Text-".
                    Select Case dr.GetFieldType(ifield).ToString
                        Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                            oDummying = 123
                        Case "System.Boolean", "System.Byte"
                            oDummying = 1
                        Case "System.DateTime"
                            oDummying = Now()
                        Case Else
                            oDummying = "-Text-"
                    End Select
                    FieldInf = New RecordObj("Signature", dr.GetName(ifield), dr.GetFieldType(ifield), oDummying, index)
                    oSignatureArray.Add(FieldInf)
                End If
                ifield = ifield + 1
            End While
        End If
        ' The reader is closed only here, after the placeholder block, because that block still
        ' reads column metadata from it.
        dr.Close()
        dr.Dispose()

        Return CType(oSignatureArray.ToArray(GetType(RecordObj)), RecordObj())
    End Function

    Public Function GetCertificateRegularGraphData(ByVal dataConnection As IDataConnection, ByVal resObj As Result) As RecordObj() Implements IReportServices.GetCertificateRegularGraphData
        Dim dr As IDataReader = Nothing

        Dim oGraphDataArray As New ArrayList

        ' With _bScale set, rows are selected by repeat code and the Linearity repeat type;
        ' otherwise only the repeat code filters the process-instrument query.
        If _bScale Then
            cmdSelectScaleGraphData.Connection = dataConnection.DbConnection
            cmdSelectScaleGraphData.Parameters("CODE").Value = resObj.RepeatCode
            cmdSelectScaleGraphData.Parameters("REPEATTYPECODE").Value = Constants.RepeatTypes.Linearity

            dr = cmdSelectScaleGraphData.ExecuteReader(CommandBehavior.SingleResult)
        Else
            cmdSelectRegularGraphData.Connection = dataConnection.DbConnection
            cmdSelectRegularGraphData.Parameters("CODE").Value = resObj.RepeatCode

            dr = cmdSelectRegularGraphData.ExecuteReader(CommandBehavior.SingleResult)
        End If
        While dr.Read()
            Dim FieldInf As RecordObj
            Dim ifield As Integer = 0
            While ifield < dr.FieldCount
                If _bScale Then
                    ' No exclusion list applies here, so the last argument is the full column
                    ' count and every column of every row becomes a record.
                    FieldInf = New RecordObj("Calibration_Points.Weighing_Instruments", dr.GetName(ifield), dr.GetFieldType(ifield), dr.GetValue(ifield), dr.FieldCount)
                    oGraphDataArray.Add(FieldInf)
                Else
                    FieldInf = New RecordObj("Calibration_Points.Process_Instruments", dr.GetName(ifield), dr.GetFieldType(ifield), dr.GetValue(ifield), dr.FieldCount)
                    oGraphDataArray.Add(FieldInf)
                End If

                ifield = ifield + 1
            End While
        End While
        dr.Close()

        ' When the query returns no rows, an empty RecordObj array is returned.
        Return CType(oGraphDataArray.ToArray(GetType(RecordObj)), RecordObj())
    End Function
#End Region

#Region " Declarations "
#End Region

End Class
