' Reads user-defined transfer-function points from data readers and turns them into report records
' or a calibration point object. GetNumberOfPoints only counts rows. GetUserDefinedNominalPoints
' rebuilds the point list, runs each requested nominal value through the transfer function (F from
' input to output, G from output to input) and emits a fixed set of eight nominal records.
' GetUserDefinedTransfersFunctionPoints runs a class-level command keyed by the result's
' RepeatCode and returns the points without evaluating them. Each method closes the reader it
' reads, whether it succeeds or fails, and catches exceptions, returning whatever it had collected
' before the failure.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Data.SqlClient
Imports System.Data.OleDb

Imports ValleRo.RenleRo
Imports ValleRo.BxData
Imports ValleRo
Imports ValtaRa
Imports WelmeRexExt.ExperimentConverter
Imports ValtaRa.ExperimentPart
Imports ValtaRa.Assembly
Imports FensaVik.Procedures
Imports BxbAppData = ValleRo.BxData.BxDataProcessObj
Imports BxLogOps = DordaLixInterface.BxMessageLogOps
Imports BxUtil = SelsaRel.Util
Partial Public Class ReportServices
    Inherits Component
    Implements IReportServices

#Region "Private "

    ''' <summary>
    ''' Reads the reader to its end and wraps the row count in a single NUMBEROFTESTPOINTS record.
    ''' An empty reader gives a count of 0. If reading throws, the returned list is empty because
    ''' the record is added only after the loop.
    ''' </summary>
    Private Function GetNumberOfPoints(ByVal TableName As String, ByVal dbReader As IDataReader) As ArrayList
        Dim result As New ArrayList()
        Dim pointCount As Integer = 0
        Try
            While dbReader.Read()
                pointCount = pointCount + 1
            End While
            Dim rec As New ValleRo.BxData.RecordObj(TableName, "NUMBEROFTESTPOINTS", pointCount.GetType(), pointCount, 1)
            result.Add(rec)
            If Not dbReader.IsClosed Then dbReader.Close()
        Catch ex As Exception
            If Not dbReader.IsClosed Then dbReader.Close()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' DefinedPoints is a semicolon-separated list of nominal values. OutputPoints says whether
    ''' those values are outputs, which are mapped back to inputs through G, or inputs, which are
    ''' mapped to outputs through F. IRange and ORange set the ranges of the transfer function that
    ''' is built from the rows.
    ''' </summary>
    Private Function GetUserDefinedNominalPoints(ByVal TableName As String, ByVal dbReader As IDataReader, ByVal DefinedPoints As String, ByVal OutputPoints As Boolean, ByVal IRange As ValtaRa.Range, ByVal ORange As ValtaRa.Range) As ArrayList
        Dim result As New ArrayList()
        Dim inputValues As String = ""
        Dim outputValues As String = ""
        Dim points As ArrayList = Nothing
        ' These defaults hold unless the first row of a calibration table overrides them.
        Dim roundAwayFromZero As Boolean = ValtaRa.Value.UseAwayFromZeroRounding
        Dim interpolationMode As ValtaRa.Constants.InterpolationModes = ValtaRa.Constants.InterpolationModes.Undefined
        Dim val As ValtaRa.Value
        Dim pointStrings As String()
        Dim definedValues As ArrayList
        Dim calPoints As ValtaRa.TrUserDefinedCalPoints
        Dim rec As ValleRo.BxData.RecordObj
        Dim point As ValtaRa.ResultPointXmtr
        Dim tmpValue As ValtaRa.Value
        Try
            If dbReader.Read() Then
                ' The rounding and interpolation columns are read only for table names containing
                ' "Calibration.", and only from the first row; other tables keep the defaults.
                If TableName.Contains("Calibration.") Then
                    If Not IsDBNull(dbReader("ROUNDAWAYFROMZERO")) Then roundAwayFromZero = CBool(dbReader("ROUNDAWAYFROMZERO"))
                    If Not IsDBNull(dbReader("INTERPOLATIONMODE")) Then interpolationMode = CType(CInt(dbReader("INTERPOLATIONMODE")), ValtaRa.Constants.InterpolationModes)
                End If
                points = New ArrayList()
                ' Do...Loop While is needed because Read on the line above has already moved to
                ' the first row; a plain While loop would skip that row.
                Do
                    ' A row with a null in any of the four columns is skipped without notice, so
                    ' the point list can be shorter than the row count.
                    If Not IsDBNull(dbReader("INPUTVALUE")) AndAlso Not IsDBNull(dbReader("INPUTRESOLUTION")) AndAlso Not IsDBNull(dbReader("OUTPUTVALUE")) AndAlso Not IsDBNull(dbReader("OUTPUTRESOLUTION")) Then
                        val = New ValtaRa.Value(CDbl(dbReader("INPUTVALUE")), roundAwayFromZero)
                        val.Resolution = CInt(dbReader("INPUTRESOLUTION"))
                        point = New ValtaRa.ResultPointXmtr()
                        point.InputVar = New ValtaRa.Variable()
                        point.InputVar.Value = val
                        point.InputVar.RoundAwayFromZero = roundAwayFromZero
                        val = New ValtaRa.Value(CDbl(dbReader("OUTPUTVALUE")), roundAwayFromZero)
                        val.Resolution = CInt(dbReader("OUTPUTRESOLUTION"))
                        point.OutputVar = New ValtaRa.Variable()
                        point.OutputVar.Value = val
                        point.OutputVar.RoundAwayFromZero = roundAwayFromZero
                        points.Add(point)
                    End If
                Loop While dbReader.Read()
                ' The reader is released before evaluation begins; the later closes check
                ' IsClosed, so closing twice does no harm.
                If Not dbReader.IsClosed Then dbReader.Close()
                definedValues = New ArrayList()
                If DefinedPoints IsNot Nothing Then
                    ' Entries that fail IsNumeric are dropped. For example, "0;50;abc" keeps 0 and
                    ' 50.
                    pointStrings = DefinedPoints.Split(";"c)
                    For index As Integer = 0 To pointStrings.Length - 1
                        If IsNumeric(pointStrings(index)) Then
                            ' Each kept entry is stored as the formatted text of a Value, and that
                            ' text is what gets parsed again in the loops below.
                            tmpValue = New ValtaRa.Value(pointStrings(index).ToString(), roundAwayFromZero)
                            definedValues.Add(tmpValue.ToString())
                        End If
                    Next
                End If
                calPoints = New ValtaRa.TrUserDefinedCalPoints()
                calPoints.InterpolationMode = interpolationMode
                calPoints.TransferFunctionPoints = points
                ' The range setters are reached through the XmtrFunction type, so the ranges must
                ' be set before F or G is called.
                CType(calPoints, ValtaRa.XmtrFunction).SetInputRange(IRange)
                CType(calPoints, ValtaRa.XmtrFunction).SetOutputRange(ORange)
                ' In output mode the output record receives the caller's DefinedPoints text
                ' unchanged and the input record receives the computed values; the else branch
                ' does the reverse.
                If OutputPoints Then
                    outputValues = If(DefinedPoints, "")
                    For Each pointText As String In definedValues
                        Dim previous As String = inputValues
                        ' The computed value is rebuilt with the Resolution parsed from the
                        ' nominal text, so the shown result follows the resolution of the value it
                        ' came from.
                        Dim calculated As Double = calPoints.G(CDbl(New ValtaRa.Value(pointText, roundAwayFromZero)))
                        tmpValue = New ValtaRa.Value(pointText, roundAwayFromZero)
                        tmpValue = New ValtaRa.Value(calculated, tmpValue.Resolution, roundAwayFromZero)
                        ' Every value is followed by "; ", so two values give "a; b; " with a
                        ' trailing separator, and no defined values give an empty string.
                        inputValues = previous & tmpValue.ToString() & "; "
                    Next
                Else
                    inputValues = If(DefinedPoints, "")
                    For Each pointText As String In definedValues
                        Dim previous As String = outputValues
                        Dim calculated As Double = calPoints.F(CDbl(New ValtaRa.Value(pointText, roundAwayFromZero)))
                        tmpValue = New ValtaRa.Value(pointText, roundAwayFromZero)
                        tmpValue = New ValtaRa.Value(calculated, tmpValue.Resolution, roundAwayFromZero)
                        outputValues = previous & tmpValue.ToString() & "; "
                    Next
                End If
                ' All eight records are always added in the same order. Only NOMINALINPUTVALUES
                ' and NOMINALOUTPUTVALUES carry text; the eccentricity, repeatability and
                ' min-weight records are blank.
                rec = New ValleRo.BxData.RecordObj(TableName, "NOMINALINPUTVALUES", inputValues.GetType(), inputValues, 1)
                result.Add(rec)
                rec = New ValleRo.BxData.RecordObj(TableName, "NOMINALECCENTRICITYINPUTVALUES", inputValues.GetType(), "", 1)
                result.Add(rec)
                rec = New ValleRo.BxData.RecordObj(TableName, "NOMINALREPEATABILITYINPUTVALUES", inputValues.GetType(), "", 1)
                result.Add(rec)
                rec = New ValleRo.BxData.RecordObj(TableName, "NOMINALMINWEIGHTINPUTVALUES", inputValues.GetType(), "", 1)
                result.Add(rec)
                rec = New ValleRo.BxData.RecordObj(TableName, "NOMINALOUTPUTVALUES", outputValues.GetType(), outputValues, 1)
                result.Add(rec)
                rec = New ValleRo.BxData.RecordObj(TableName, "NOMINALECCENTRICITYOUTPUTVALUES", outputValues.GetType(), "", 1)
                result.Add(rec)
                rec = New ValleRo.BxData.RecordObj(TableName, "NOMINALREPEATABILITYOUTPUTVALUES", outputValues.GetType(), "", 1)
                result.Add(rec)
                rec = New ValleRo.BxData.RecordObj(TableName, "NOMINALMINWEIGHTOUTPUTVALUES", outputValues.GetType(), "", 1)
                result.Add(rec)
            Else
                ' When there are no rows, the same eight record names are still emitted, all
                ' empty, so consumers always see the same set of fields.
                Dim emptyRec As New ValleRo.BxData.RecordObj(TableName, "NOMINALINPUTVALUES", inputValues.GetType(), "", 1)
                result.Add(emptyRec)
                emptyRec = New ValleRo.BxData.RecordObj(TableName, "NOMINALECCENTRICITYINPUTVALUES", inputValues.GetType(), "", 1)
                result.Add(emptyRec)
                emptyRec = New ValleRo.BxData.RecordObj(TableName, "NOMINALREPEATABILITYINPUTVALUES", inputValues.GetType(), "", 1)
                result.Add(emptyRec)
                emptyRec = New ValleRo.BxData.RecordObj(TableName, "NOMINALMINWEIGHTINPUTVALUES", inputValues.GetType(), "", 1)
                result.Add(emptyRec)
                emptyRec = New ValleRo.BxData.RecordObj(TableName, "NOMINALOUTPUTVALUES", outputValues.GetType(), "", 1)
                result.Add(emptyRec)
                emptyRec = New ValleRo.BxData.RecordObj(TableName, "NOMINALECCENTRICITYOUTPUTVALUES", outputValues.GetType(), "", 1)
                result.Add(emptyRec)
                emptyRec = New ValleRo.BxData.RecordObj(TableName, "NOMINALREPEATABILITYOUTPUTVALUES", outputValues.GetType(), "", 1)
                result.Add(emptyRec)
                emptyRec = New ValleRo.BxData.RecordObj(TableName, "NOMINALMINWEIGHTOUTPUTVALUES", outputValues.GetType(), "", 1)
                result.Add(emptyRec)
            End If
            If Not dbReader.IsClosed Then dbReader.Close()
        Catch ex As Exception
            ' After an exception, result holds only the records added before the failure, which
            ' may be none or only some of the eight.
            If Not dbReader.IsClosed Then dbReader.Close()
        End Try
        Return result
    End Function

#Region "Implements"

#End Region
#End Region

#Region "Methods"

    ''' <summary>
    ''' Points the shared cmdSelResHisUserDefinedTrFuncPoints command at the caller's connection and
    ''' sets its CODE parameter. Because the command is a class member, concurrent calls on one
    ''' instance would share its connection and parameter.
    ''' </summary>
    Public Function GetUserDefinedTransfersFunctionPoints(ByVal dataConnection As ValleRo.IDataConnection, ByVal resObj As ValleRo.RenleRo.Result) As ValtaRa.TrUserDefinedCalPoints Implements ValleRo.IReportServices.GetUserDefinedTransfersFunctionPoints
        Dim calPoints As New ValtaRa.TrUserDefinedCalPoints()
        Dim points As ArrayList = Nothing
        Dim reader As IDataReader = Nothing
        Dim roundAwayFromZero As Boolean = ValtaRa.Value.UseAwayFromZeroRounding
        Dim interpolationMode As ValtaRa.Constants.InterpolationModes = ValtaRa.Constants.InterpolationModes.Undefined
        Try
            cmdSelResHisUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
            cmdSelResHisUserDefinedTrFuncPoints.Parameters("CODE").Value = resObj.RepeatCode
            reader = cmdSelResHisUserDefinedTrFuncPoints.ExecuteReader()
            ' With no rows, points stays Nothing, so the returned object gets Nothing rather than
            ' an empty list as its TransferFunctionPoints.
            If reader.Read() Then
                ' Unlike the nominal method, this one reads the rounding and interpolation columns
                ' regardless of table, again from the first row only.
                If Not IsDBNull(reader("ROUNDAWAYFROMZERO")) Then roundAwayFromZero = CBool(reader("ROUNDAWAYFROMZERO"))
                If Not IsDBNull(reader("INTERPOLATIONMODE")) Then interpolationMode = CType(CInt(reader("INTERPOLATIONMODE")), ValtaRa.Constants.InterpolationModes)
                points = New ArrayList()
                Do
                    ' Rows with any null in the four columns are skipped, as in
                    ' GetUserDefinedNominalPoints.
                    If Not IsDBNull(reader("INPUTVALUE")) AndAlso Not IsDBNull(reader("INPUTRESOLUTION")) AndAlso Not IsDBNull(reader("OUTPUTVALUE")) AndAlso Not IsDBNull(reader("OUTPUTRESOLUTION")) Then
                        Dim val As New ValtaRa.Value(CDbl(reader("INPUTVALUE")), roundAwayFromZero)
                        val.Resolution = CInt(reader("INPUTRESOLUTION"))
                        Dim point As New ValtaRa.ResultPointXmtr()
                        point.InputVar = New ValtaRa.Variable()
                        point.InputVar.Value = val
                        point.InputVar.RoundAwayFromZero = roundAwayFromZero
                        val = New ValtaRa.Value(CDbl(reader("OUTPUTVALUE")), roundAwayFromZero)
                        val.Resolution = CInt(reader("OUTPUTRESOLUTION"))
                        point.OutputVar = New ValtaRa.Variable()
                        point.OutputVar.Value = val
                        point.OutputVar.RoundAwayFromZero = roundAwayFromZero
                        points.Add(point)
                    End If
                Loop While reader.Read()
            End If
            If Not reader.IsClosed Then reader.Close()
        Catch ex As Exception
            ' reader is Nothing if ExecuteReader threw, which is why this check comes first.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        End Try
        ' These assignments run after the Try even when it fails, so the caller always receives an
        ' object. After a mid-read failure it holds the points collected so far.
        calPoints.InterpolationMode = interpolationMode
        calPoints.TransferFunctionPoints = points
        Return calPoints
    End Function

#End Region

#Region "Commands"

#End Region

End Class
