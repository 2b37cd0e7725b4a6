' Reads the nominal test points of one procedure step from an open data reader and turns them into
' report record objects that hold semicolon-separated value and remark strings. Depending on the
' scalability code, a stored point value is used either as an absolute value or as a fraction of
' the row's RANGE0 to RANGE100 span. Points stored on the side opposite to the one requested
' (input versus output) are converted through TrFunction. The class flags _bScale, _bCheckList and
' _bSwitch choose the mode, and the fields _rangelow, _inputspan and _outputspan feed some
' conversions, so these must be set before the call. Every path closes the reader, and only the
' first run of rows sharing one PROCCODE is consumed.
Option Strict Off
Option Explicit On
Imports System.ComponentModel

Imports ValleRo
Imports ValtaRa
Imports bx = ValtaRa.Constants
Imports PrivoTia
Imports WelmeRex
Imports ValleRo.BxData
Imports bDAO = AldeNex.DaoOperations
Imports bc = BwDbCache.Common
Imports bw = BxDataStore.DbObjects
Imports bSAO = AldeNex.SqlAOperations
Imports bme = ValleRo.BxData.RecordObj
Imports bts = ValleRo.Constants.TimeSpan

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements IReportServices


    ''' <summary>
    ''' Returns RecordObj entries keyed by TableName. There are eight (values and remarks for four
    ''' nominal kinds) when getInputPoints is True, and four (values only) when it is False. slope
    ''' only multiplies the transfer-function term in the absolute-value conversion branches, so its
    ''' default of 0 collapses those converted points to RANGE0.
    ''' </summary>
    Private Function GetNominalPoints(TableName As String, getInputPoints As Boolean, dbReader As IDataReader, Optional slope As Double = 0) As ArrayList
        Dim point As New Value
        Dim pts As New ArrayList
        ' Both strings collect "value; " pieces in row order. In the branches that collect
        ' remarks, each accepted point adds exactly one remark piece, so the nth remark lines up
        ' with the nth value.
        Dim nominalValues, remarks As String
        nominalValues = ""
        remarks = ""
        ' Stays 0 when the first row's PROCCODE is null; the loops then keep reading only while
        ' later rows carry PROCCODE 0.
        Dim procStepCode As Integer
        ' Global rounding default; only calibration tables can override it, and only from their
        ' first row.
        Dim bRoundAwayFromZero As Boolean = ValtaRa.Value.UseAwayFromZeroRounding
        Try
            ' Scale mode hands the whole job to GetNominalPointsForWI and must close the reader
            ' itself, because it returns before the common close at the end.
            If _bScale Then
                pts = GetNominalPointsForWI(TableName, getInputPoints, dbReader, slope)
                If Not dbReader.IsClosed Then
                    dbReader.Close()
                End If
                Return pts
            ElseIf _bCheckList Then
            Else
                ' Reached only when neither scale nor checklist mode is set; checklist mode
                ' produces no records and goes straight to the reader close. When _bSwitch is set,
                ' or the reader has no first row, the Else branch emits the usual field names with
                ' empty strings.
                If Not _bSwitch AndAlso dbReader.Read Then
                    ' ROUNDAWAYFROMZERO is read only for tables whose name contains
                    ' "Calibration.", so other tables need not have that column; a null value
                    ' keeps the global default.
                    If TableName.Contains("Calibration.") Then
                        If Not IsDBNull(dbReader("ROUNDAWAYFROMZERO")) Then
                            bRoundAwayFromZero = CBool(dbReader("ROUNDAWAYFROMZERO"))
                        End If
                    End If
                    ' The first row's step code defines the group. Each loop below stops at the
                    ' first row whose PROCCODE differs or is null, leaving the reader on that row.
                    If Not (IsDBNull(dbReader("PROCCODE"))) Then
                        procStepCode = CInt(dbReader("PROCCODE"))
                    End If
                    ' In this branch POINTVALUE is used as an absolute value; for any other code,
                    ' including null, the Else branch scales it by the RANGE0 to RANGE100 span.
                    If dbReader("SCALABILITYCODE") IsNot System.DBNull.Value AndAlso CInt(dbReader("SCALABILITYCODE")) = -1 Then
                        ' Four branches cover the combinations of the requested side and the
                        ' stored side. A null OUTPUTPOINTS matches none of them, so the strings
                        ' stay empty but the records are still produced. Here the points are
                        ' stored on the requested input side and are copied with their resolution.
                        If getInputPoints AndAlso (Not IsDBNull(dbReader("OUTPUTPOINTS"))) AndAlso Not CBool(dbReader("OUTPUTPOINTS")) Then
                            ' Do...Loop While handles the row already read by the Read call above
                            ' before reading again, so the first row is not skipped.
                            Do
                                ' Rows missing a value or a resolution add nothing, but the loop
                                ' still advances past them.
                                If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                    point = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    point.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                    nominalValues &= point.ToString() & "; "
                                    If Not IsDBNull(dbReader("REMARK")) Then
                                        remarks &= CStr(dbReader("REMARK")) & "; "
                                    Else
                                        ' A null remark still adds an empty slot so that remark
                                        ' positions stay aligned with value positions.
                                        remarks &= "; "
                                    End If
                                End If
                            Loop While dbReader.Read AndAlso Not IsDBNull(dbReader("PROCCODE")) AndAlso CInt(dbReader("PROCCODE")) = procStepCode
                        ElseIf Not getInputPoints AndAlso (Not IsDBNull(dbReader("OUTPUTPOINTS"))) AndAlso Not CBool(dbReader("OUTPUTPOINTS")) Then
                            ' Output values are requested from input-stored points. A null
                            ' TRANSFCODE leaves the enum at Nothing, which is 0.
                            Dim iOutFuncType As ValtaRa.Constants.TrFunTypes = Nothing
                            If Not IsDBNull(dbReader("TRANSFCODE")) Then
                                iOutFuncType = CInt(dbReader("TRANSFCODE"))
                            End If
                            Do
                                If Not IsDBNull(dbReader("RANGE0")) AndAlso _
                                        Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                    Dim range0 As Double = CDbl(dbReader("RANGE0"))
                                    point = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    ' A transfer code of 256 or 0 yields a nominal of 0. Any other
                                    ' code gives RANGE0 + slope × PowN2(POINTVALUE − _rangelow,
                                    ' code); for example, RANGE0 4 and slope 2 give 4 + 2 ×
                                    ' PowN2(...). No remarks are collected in this branch.
                                    If iOutFuncType = 256 Or iOutFuncType = Nothing Then
                                        point = New Value(0, bRoundAwayFromZero)
                                    Else
                                        point = New Value(range0 + slope * TrFunction.PowN2(CDbl(dbReader("POINTVALUE")) - _rangelow, iOutFuncType),bRoundAwayFromZero)
                                    End If
                                    point.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                    nominalValues &= point.ToString() & "; "
                                End If
                            Loop While dbReader.Read AndAlso Not IsDBNull(dbReader("PROCCODE")) AndAlso CInt(dbReader("PROCCODE")) = procStepCode
                        ElseIf Not getInputPoints AndAlso (Not IsDBNull(dbReader("OUTPUTPOINTS"))) AndAlso CBool(dbReader("OUTPUTPOINTS")) Then
                            ' Output values are requested from output-stored points, so they are
                            ' copied unchanged, as in the first branch, but without remarks.
                            Do
                                If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                    point = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    point.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                    nominalValues &= point.ToString() & "; "
                                End If
                            Loop While dbReader.Read AndAlso Not IsDBNull(dbReader("PROCCODE")) AndAlso CInt(dbReader("PROCCODE")) = procStepCode
                        ElseIf getInputPoints AndAlso (Not IsDBNull(dbReader("OUTPUTPOINTS"))) AndAlso CBool(dbReader("OUTPUTPOINTS")) Then
                            ' Input values are requested from output-stored points. The shape
                            ' matches the output conversion above but goes through
                            ' TrFunction.Pow2N, has no special case for code 256 or 0, and
                            ' collects remarks.
                            Dim iOutFuncType As ValtaRa.Constants.TrFunTypes = Nothing
                            If Not IsDBNull(dbReader("TRANSFCODE")) Then
                                iOutFuncType = CInt(dbReader("TRANSFCODE"))
                            End If
                            Do
                                If Not IsDBNull(dbReader("RANGE0")) AndAlso _
                                        Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                    Dim range0 As Double = CDbl(dbReader("RANGE0"))
                                    point = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    point = New Value(range0 + slope * TrFunction.Pow2N(CDbl(dbReader("POINTVALUE")) - _rangelow, iOutFuncType),bRoundAwayFromZero)
                                    point.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                    nominalValues &= point.ToString() & "; "
                                    If Not IsDBNull(dbReader("REMARK")) Then
                                        remarks &= CStr(dbReader("REMARK")) & "; "
                                    Else
                                        remarks &= "; "
                                    End If
                                End If
                            Loop While dbReader.Read AndAlso Not IsDBNull(dbReader("PROCCODE")) AndAlso CInt(dbReader("PROCCODE")) = procStepCode
                        End If
                    Else
                        ' Fractional input points are handled here. RANGE0 and RANGE100 are read
                        ' once from the group's first row, so range values on later rows are
                        ' ignored.
                        If getInputPoints AndAlso (Not IsDBNull(dbReader("OUTPUTPOINTS"))) AndAlso Not CBool(dbReader("OUTPUTPOINTS")) Then
                            Dim RangeLow As Double = 0
                            If Not IsDBNull(dbReader("RANGE0")) Then
                                RangeLow = CDbl(dbReader("RANGE0"))
                            End If
                            Dim RangeHigh As Double = 0
                            If Not IsDBNull(dbReader("RANGE100")) Then
                                RangeHigh = CDbl(dbReader("RANGE100"))
                            End If

                            ' A null RANGE0 or RANGE100 counts as 0; for example, a null RANGE0
                            ' with RANGE100 10 gives a span of 10 starting at 0.
                            Dim tmpspan As Double = RangeHigh - RangeLow
                            Do
                                If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                    Dim lv As Value = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    lv.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                    ' The stored fraction's significant-digit count is kept, and
                                    ' the scaled value is capped at the smaller of the two counts.
                                    ' For example, RANGE0 4, RANGE100 20 and POINTVALUE 0.5 give 4
                                    ' + 16 × 0.5 = 12, shown with no more digits than 0.5 had.
                                    Dim iSigNumbers As Integer = lv.SignificantNumbers
                                    lv = New Value(RangeLow,bRoundAwayFromZero) + New Value(tmpspan,bRoundAwayFromZero) * lv
                                    lv.SignificantNumbers = Math.Min(iSigNumbers, lv.SignificantNumbers)
                                    nominalValues &= lv.ToString() & "; "
                                    If Not IsDBNull(dbReader("REMARK")) Then
                                        remarks &= CStr(dbReader("REMARK")) & "; "
                                    Else
                                        remarks &= "; "
                                    End If
                                End If
                            Loop While dbReader.Read AndAlso Not IsDBNull(dbReader("PROCCODE")) AndAlso CInt(dbReader("PROCCODE")) = procStepCode
                        ElseIf Not getInputPoints AndAlso (Not IsDBNull(dbReader("OUTPUTPOINTS"))) AndAlso Not CBool(dbReader("OUTPUTPOINTS")) Then
                            ' Output values are requested from input-stored fractions.
                            Dim RangeLow As Double = 0
                            If Not IsDBNull(dbReader("RANGE0")) Then
                                RangeLow = CDbl(dbReader("RANGE0"))
                            End If
                            Dim RangeHigh As Double = 0
                            If Not IsDBNull(dbReader("RANGE100")) Then
                                RangeHigh = CDbl(dbReader("RANGE100"))
                            End If
                            Dim tmpspan As Double = RangeHigh - RangeLow
                            Dim iOutFuncType As ValtaRa.Constants.TrFunTypes = Nothing
                            If Not IsDBNull(dbReader("TRANSFCODE")) Then
                                iOutFuncType = CInt(dbReader("TRANSFCODE"))
                            End If
                            Do
                                If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                    Dim lv As Value = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    lv.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                    Dim iSigNumbers As Integer = lv.SignificantNumbers
                                    ' lv is built from the class fields _rangelow and _inputspan
                                    ' only to supply a resolution. The emitted point is RANGE0 +
                                    ' span × PowN2(fraction), with no _rangelow offset, or 0 for
                                    ' code 256 or 0.
                                    lv = New Value(_rangelow,bRoundAwayFromZero) + New Value(_inputspan,bRoundAwayFromZero) * lv
                                    lv.SignificantNumbers = Math.Min(iSigNumbers, lv.SignificantNumbers)
                                    point = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    If iOutFuncType = 256 Or iOutFuncType = Nothing Then
                                        point = New Value(0, bRoundAwayFromZero)
                                    Else
                                        point = New Value(RangeLow + tmpspan * TrFunction.PowN2(CDbl(dbReader("POINTVALUE")), iOutFuncType),bRoundAwayFromZero)
                                    End If
                                    ' point takes lv's resolution as it stands after the Value
                                    ' arithmetic and the significance cap, not POINTRESOLUTION
                                    ' directly.
                                    point.Resolution = lv.Resolution
                                    nominalValues &= point.ToString() & "; "
                                End If
                            Loop While dbReader.Read AndAlso Not IsDBNull(dbReader("PROCCODE")) AndAlso CInt(dbReader("PROCCODE")) = procStepCode
                        ElseIf Not getInputPoints AndAlso (Not IsDBNull(dbReader("OUTPUTPOINTS"))) AndAlso CBool(dbReader("OUTPUTPOINTS")) Then
                            ' Output-stored fractions requested as outputs are scaled by this
                            ' group's span exactly as in the input case, but without remarks.
                            Dim RangeLow As Double = 0
                            If Not IsDBNull(dbReader("RANGE0")) Then
                                RangeLow = CDbl(dbReader("RANGE0"))
                            End If
                            Dim RangeHigh As Double = 0
                            If Not IsDBNull(dbReader("RANGE100")) Then
                                RangeHigh = CDbl(dbReader("RANGE100"))
                            End If
                            Dim tmpspan As Double = RangeHigh - RangeLow
                            Do
                                If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                    Dim lv As Value = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    lv.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                    Dim iSigNumbers As Integer = lv.SignificantNumbers
                                    lv = New Value(RangeLow, bRoundAwayFromZero) + New Value(tmpspan, bRoundAwayFromZero) * lv
                                    lv.SignificantNumbers = Math.Min(iSigNumbers, lv.SignificantNumbers)
                                    nominalValues &= lv.ToString() & "; "
                                End If
                            Loop While dbReader.Read AndAlso Not IsDBNull(dbReader("PROCCODE")) AndAlso CInt(dbReader("PROCCODE")) = procStepCode
                        ElseIf getInputPoints AndAlso (Not IsDBNull(dbReader("OUTPUTPOINTS"))) AndAlso CBool(dbReader("OUTPUTPOINTS")) Then
                            ' Input values are requested from output-stored fractions, with
                            ' remarks collected.
                            Dim RangeLow As Double = 0
                            If Not IsDBNull(dbReader("RANGE0")) Then
                                RangeLow = CDbl(dbReader("RANGE0"))
                            End If
                            Dim RangeHigh As Double = 0
                            If Not IsDBNull(dbReader("RANGE100")) Then
                                RangeHigh = CDbl(dbReader("RANGE100"))
                            End If
                            Dim tmpspan As Double = RangeHigh - RangeLow
                            Dim iOutFuncType As ValtaRa.Constants.TrFunTypes = Nothing
                            If Not IsDBNull(dbReader("TRANSFCODE")) Then
                                iOutFuncType = CInt(dbReader("TRANSFCODE"))
                            End If
                            Do
                                If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                    Dim lv As Value = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    lv.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                    Dim iSigNumbers As Integer = lv.SignificantNumbers
                                    ' lv, built from _rangelow and _outputspan, only provides the
                                    ' resolution. The emitted value is lv2 = RANGE0 + span ×
                                    ' Pow2N(fraction, code).
                                    lv = New Value(_rangelow,bRoundAwayFromZero) + New Value(_outputspan,bRoundAwayFromZero) * lv
                                    lv.SignificantNumbers = Math.Min(iSigNumbers, lv.SignificantNumbers)
                                    Dim lv2 As Value = New Value(CDbl(dbReader("POINTVALUE")),bRoundAwayFromZero)
                                    lv2 = New Value(RangeLow + tmpspan * TrFunction.Pow2N(CDbl(dbReader("POINTVALUE")), iOutFuncType),bRoundAwayFromZero)
                                    lv2.Resolution = lv.Resolution
                                    nominalValues &= lv2.ToString() & "; "
                                    If Not IsDBNull(dbReader("REMARK")) Then
                                        remarks &= CStr(dbReader("REMARK")) & "; "
                                    Else
                                        remarks &= "; "
                                    End If
                                End If
                            Loop While dbReader.Read AndAlso Not IsDBNull(dbReader("PROCCODE")) AndAlso CInt(dbReader("PROCCODE")) = procStepCode
                        End If
                    End If
                    ' Drops the final separator and keeps one trailing space. For example, "1; 2;
                    ' " trims to "1; 2;", and Substring uses that trimmed length minus one on the
                    ' untrimmed string, giving "1; 2" plus " ".
                    If nominalValues <> String.Empty AndAlso nominalValues.TrimEnd().EndsWith(";") Then
                        nominalValues = nominalValues.Substring(0, nominalValues.TrimEnd().Length - 1) & " "
                    End If
                    ' Remarks are trimmed the same way; a string holding a single empty slot, ";
                    ' ", becomes " ".
                    If remarks <> String.Empty AndAlso remarks.TrimEnd().EndsWith(";") Then
                        remarks = remarks.Substring(0, remarks.TrimEnd().Length - 1) & " "
                    End If
                    ' Only the main nominal values and remarks fields get content. The
                    ' eccentricity, repeatability and minimum-weight fields are added empty here,
                    ' so the record set always has the same shape.
                    If getInputPoints Then
                        Dim nv As BxData.RecordObj = New bme(TableName, "NOMINALINPUTVALUES", nominalValues.GetType(), nominalValues, 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALECCENTRICITYINPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALREPEATABILITYINPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALMINWEIGHTINPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALREMARKS", remarks.GetType(), remarks, 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALECCENTRICITYREMARKS", remarks.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALREPEATABILITYREMARKS", remarks.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALMINWEIGHTREMARKS", remarks.GetType(), "", 1)
                        pts.Add(nv)
                    Else
                        ' Output requests yield four value records and no remark records.
                        Dim nv As bme = New bme(TableName, "NOMINALOUTPUTVALUES", nominalValues.GetType(), nominalValues, 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALECCENTRICITYOUTPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALREPEATABILITYOUTPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALMINWEIGHTOUTPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                    End If
                Else
                    'no Nominal data found:
                    If getInputPoints Then
                        ' Uses the same field names as the populated case, but with empty strings,
                        ' so consumers see identical records whether or not rows were found.
                        Dim nv As bme = New bme(TableName, "NOMINALINPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALECCENTRICITYINPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALREPEATABILITYINPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALMINWEIGHTINPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALREMARKS", remarks.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALECCENTRICITYREMARKS", remarks.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALREPEATABILITYREMARKS", remarks.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALMINWEIGHTREMARKS", remarks.GetType(), "", 1)
                        pts.Add(nv)
                    Else
                        Dim nv As bme = New bme(TableName, "NOMINALOUTPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALECCENTRICITYOUTPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALREPEATABILITYOUTPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                        nv = New bme(TableName, "NOMINALMINWEIGHTOUTPUTVALUES", nominalValues.GetType(), "", 1)
                        pts.Add(nv)
                    End If
                End If
            End If

            ' Common close for the normal and checklist paths.
            If Not dbReader.IsClosed Then
                dbReader.Close()
            End If
        Catch
            ' Any exception is swallowed. The reader is closed and whatever pts holds is returned,
            ' which is empty if the failure happened while rows were being read.
            If Not dbReader.IsClosed Then
                dbReader.Close()
            End If
        End Try
        ' The caller always receives a non-null list, possibly empty.
        Return pts
    End Function

End Class
