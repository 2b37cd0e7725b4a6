' Reads point rows from an open data reader, turns each usable row into a formatted point string,
' and returns the strings in an ArrayList. For the input cases it also fills the ByRef
' instructions list with one remark per point. The first row picks the branch from SCALABILITYCODE
' (-1 or any other value), the getInputPoints argument and the OUTPUTPOINTS flag. Depending on the
' branch, stored values are formatted as they are, scaled linearly as range0 + span * value, or
' mapped through TrFunction.PowN2 or Pow2N. Some branches read the class fields _rangelow,
' _inputspan and _outputspan, so those must be set before the call. The reader is closed on both
' the normal path and the error path.
Option Strict Off
Option Explicit On

Imports SelsaRel
Imports FensaVik.Queries
Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

    ''' <summary>
    ''' The reader must be positioned before its first row. Each Do...Loop While handles the current
    ''' row before calling Read again, so the row used to choose the branch is also converted. If
    ''' OUTPUTPOINTS is null on that first row, no branch matches and the result is empty.
    ''' </summary>
    Private Function GetNominalResultPoints(ByVal dbReader As IDataReader, ByVal getInputPoints As Boolean, ByVal slope As Double, Optional ByRef instructions As ArrayList = Nothing) As ArrayList
        ' The default rounding mode comes from Value.UseAwayFromZeroRounding. The
        ' ROUNDAWAYFROMZERO column of the first row overrides it for every row.
        Dim round As Boolean = ValtaRa.Value.UseAwayFromZeroRounding
        Dim pointStrings As New ArrayList
        Dim resultPoint As ValtaRa.Value
        ' Any list the caller passed in is replaced. Only the input branches add to it, one entry
        ' for each point they add, so instructions(i) is the remark for pointStrings(i).
        instructions = New ArrayList
        Try
            ' With no rows, an empty list is returned and instructions stays empty.
            If dbReader.Read Then
                If Not IsDBNull(dbReader("ROUNDAWAYFROMZERO")) Then round = CBool(dbReader("ROUNDAWAYFROMZERO"))
                'log scalability has null ranges, check the code to see if its scalable
                If dbReader("SCALABILITYCODE") IsNot DBNull.Value AndAlso CInt(dbReader("SCALABILITYCODE")) = -1 Then
                    ' Scalable case with input requested and OUTPUTPOINTS false: the stored values
                    ' are already the points, so each one is only formatted at its stored
                    ' resolution.
                    If getInputPoints AndAlso Not IsDBNull(dbReader("OUTPUTPOINTS")) AndAlso Not CBool(dbReader("OUTPUTPOINTS")) Then 'handle no transformation ranges case is it is scalable
                        Do
                            'populating input
                            If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                resultPoint = New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)
                                resultPoint.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                pointStrings.Add(resultPoint.ToString)
                                ' A null remark becomes an empty string, so there is still exactly
                                ' one instruction for each point.
                                If Not IsDBNull(dbReader("REMARK")) Then
                                    instructions.Add(CStr(dbReader("REMARK")))
                                Else
                                    instructions.Add("")
                                End If
                            End If
                        Loop While dbReader.Read
                    ElseIf Not getInputPoints AndAlso Not IsDBNull(dbReader("OUTPUTPOINTS")) AndAlso Not CBool(dbReader("OUTPUTPOINTS")) Then 'handling the case where the output variable is not scalable and is spaced by log functions
                        ' The transform type is read once from the first row and applies to all
                        ' rows. It stays 0 when TRANSFCODE is null.
                        Dim transformType As ValtaRa.Constants.TrFunTypes = 0
                        If Not IsDBNull(dbReader("TRANSFCODE")) Then
                            transformType = CType(CInt(dbReader("TRANSFCODE")), ValtaRa.Constants.TrFunTypes)
                        End If
                        Do
                            'populating output
                            If Not IsDBNull(dbReader("RANGE0")) AndAlso Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                ' Each row supplies its own RANGE0. A row whose RANGE0 is null is
                                ' skipped.
                                Dim rangelow As Double = CDbl(dbReader("RANGE0"))
                                resultPoint = New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)
                                ' An undefined or zero transform type cannot be evaluated, so the
                                ' output point falls back to 0.
                                If transformType = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard Or transformType = 0 Then
                                    resultPoint = New ValtaRa.Value(0.0, round)
                                Else
                                    ' The output point is RANGE0 + slope * PowN2(POINTVALUE -
                                    ' _rangelow). It is measured from the row's own low range,
                                    ' using the slope passed in by the caller.
                                    resultPoint = New ValtaRa.Value(rangelow + slope * ValtaRa.TrFunction.PowN2((CDbl(dbReader("POINTVALUE")) - Me._rangelow), transformType), round)
                                End If
                                ' Resolution is set after the value is built so the string is
                                ' formatted at the row's stored resolution.
                                resultPoint.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                pointStrings.Add(resultPoint.ToString)
                            End If
                        Loop While dbReader.Read
                    ElseIf Not getInputPoints AndAlso Not IsDBNull(dbReader("OUTPUTPOINTS")) AndAlso CBool(dbReader("OUTPUTPOINTS")) Then
                        ' Scalable case with output requested and OUTPUTPOINTS true: the stored
                        ' values are the output points and are formatted without transformation or
                        ' remarks.
                        Do
                            'populating output
                            If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                resultPoint = New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)
                                resultPoint.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                pointStrings.Add(resultPoint.ToString)
                            End If
                        Loop While dbReader.Read
                    ElseIf getInputPoints AndAlso Not IsDBNull(dbReader("OUTPUTPOINTS")) AndAlso CBool(dbReader("OUTPUTPOINTS")) Then
                        'populating INPUT FOR THE CASE OF A LOG SCALABLE VARIABLE
                        'first get the transformation function type
                        Dim transformType As ValtaRa.Constants.TrFunTypes = 0
                        ' As in the output branch, TRANSFCODE from the first row fixes the
                        ' transform for every row.
                        If Not IsDBNull(dbReader("TRANSFCODE")) Then
                            transformType = CType(CInt(dbReader("TRANSFCODE")), ValtaRa.Constants.TrFunTypes)
                        End If
                        Do
                            'populating input
                            If Not IsDBNull(dbReader("RANGE0")) AndAlso Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                Dim rangelow As Double = CDbl(dbReader("RANGE0"))
                                resultPoint = New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)
                                ' This is the input counterpart of the output mapping: RANGE0 +
                                ' slope * Pow2N(POINTVALUE - _rangelow). A remark is recorded for
                                ' each point.
                                resultPoint = New ValtaRa.Value(rangelow + slope * ValtaRa.TrFunction.Pow2N((CDbl(dbReader("POINTVALUE")) - Me._rangelow), transformType), round)
                                resultPoint.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                pointStrings.Add(resultPoint.ToString)
                                If Not IsDBNull(dbReader("REMARK")) Then
                                    instructions.Add(CStr(dbReader("REMARK")))
                                Else
                                    instructions.Add("")
                                End If
                            End If
                        Loop While dbReader.Read
                    End If
                Else 'for continuous variables
                    ' Continuous variable with input requested and OUTPUTPOINTS false: the stored
                    ' values are treated as fractions of the range and scaled linearly.
                    If getInputPoints AndAlso Not IsDBNull(dbReader("OUTPUTPOINTS")) AndAlso Not CBool(dbReader("OUTPUTPOINTS")) Then 'populating of input case
                        'populating input
                        Dim range0 As Double = 0.0F
                        ' A null RANGE0 or RANGE100 counts as 0. If both are null the span is 0,
                        ' so every point becomes 0.
                        If Not IsDBNull(dbReader("RANGE0")) Then range0 = CDbl(dbReader("RANGE0"))
                        Dim range100 As Double = 0.0F
                        If Not IsDBNull(dbReader("RANGE100")) Then range100 = CDbl(dbReader("RANGE100"))
                        ' The span comes from the first row only and is reused for all rows.
                        Dim span As Double = range100 - range0
                        Do
                            If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                Dim pointvalue As New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)
                                pointvalue.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                ' The significant numbers are captured before the arithmetic.
                                ' After scaling, the result keeps the smaller count, so it never
                                ' shows more precision than the stored point had.
                                Dim sn As Integer = pointvalue.SignificantNumbers
                                ' Example: RANGE0 10 and RANGE100 50 give a span of 40, and a
                                ' stored value of 0.25 becomes 10 + 40 * 0.25 = 20.
                                pointvalue = (New ValtaRa.Value(range0, round) + New ValtaRa.Value(span, round) * pointvalue)
                                pointvalue.SignificantNumbers = Math.Min(sn, pointvalue.SignificantNumbers)
                                pointStrings.Add(pointvalue.ToString)
                                If Not IsDBNull(dbReader("REMARK")) Then
                                    instructions.Add(CStr(dbReader("REMARK")))
                                Else
                                    instructions.Add("")
                                End If
                            End If
                        Loop While dbReader.Read
                    ElseIf Not getInputPoints AndAlso Not IsDBNull(dbReader("OUTPUTPOINTS")) AndAlso Not CBool(dbReader("OUTPUTPOINTS")) Then
                        'handling the case where the output variable has no range points and
                        'is spaced by log functions getting output InPoints
                        Dim range0 As Double = 0.0F
                        If Not IsDBNull(dbReader("RANGE0")) Then range0 = CDbl(dbReader("RANGE0"))
                        Dim range100 As Double = 0.0F
                        If Not IsDBNull(dbReader("RANGE100")) Then range100 = CDbl(dbReader("RANGE100"))
                        Dim span As Double = range100 - range0
                        Dim transformType As ValtaRa.Constants.TrFunTypes = 0
                        If Not IsDBNull(dbReader("TRANSFCODE")) Then
                            transformType = CType(CInt(dbReader("TRANSFCODE")), ValtaRa.Constants.TrFunTypes)
                        End If
                        Do
                            'populating output
                            If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                ' This scaled point, based on _rangelow and _inputspan, is not
                                ' added to the list. Only its Resolution is carried over to
                                ' outpoint below.
                                resultPoint = New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)
                                resultPoint.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                Dim SN As Integer = resultPoint.SignificantNumbers
                                resultPoint = (New ValtaRa.Value(Me._rangelow, round) + New ValtaRa.Value(Me._inputspan, round) * resultPoint)
                                resultPoint.SignificantNumbers = Math.Min(SN, resultPoint.SignificantNumbers)

                                Dim outpoint As New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)

                                ' As in the scalable branch, an undefined or zero transform gives
                                ' an output point of 0.
                                If transformType = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard Or transformType = 0 Then
                                    outpoint = New ValtaRa.Value(0.0, round)
                                Else
                                    ' Here the stored value goes to PowN2 without the _rangelow
                                    ' offset. The result is then scaled into RANGE0..RANGE100.
                                    outpoint = New ValtaRa.Value(range0 + span * ValtaRa.TrFunction.PowN2((CDbl(dbReader("POINTVALUE"))), transformType), round)
                                End If
                                ' outpoint was built from a plain Double, so it takes its
                                ' resolution from the scaled point.
                                outpoint.Resolution = resultPoint.Resolution
                                pointStrings.Add(outpoint.ToString)
                            End If
                        Loop While dbReader.Read
                    ElseIf Not getInputPoints AndAlso Not IsDBNull(dbReader("OUTPUTPOINTS")) AndAlso CBool(dbReader("OUTPUTPOINTS")) Then
                        'populating of output  - NOT CHECK LOG SCALABILITY
                        Dim range0 As Double = 0.0F
                        ' Continuous output with OUTPUTPOINTS true uses the same linear scaling
                        ' and significant-number limit as the input case above, but records no
                        ' remarks.
                        If Not IsDBNull(dbReader("RANGE0")) Then range0 = CDbl(dbReader("RANGE0"))
                        Dim range100 As Double = 0.0F
                        If Not IsDBNull(dbReader("RANGE100")) Then range100 = CDbl(dbReader("RANGE100"))
                        Dim span As Double = range100 - range0
                        Do
                            ' Rows with a null value or a null resolution add nothing.
                            If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                Dim pointvalue As New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)
                                pointvalue.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                Dim sn As Integer = pointvalue.SignificantNumbers
                                pointvalue = (New ValtaRa.Value(range0, round) + New ValtaRa.Value(span, round) * pointvalue)
                                pointvalue.SignificantNumbers = Math.Min(sn, pointvalue.SignificantNumbers)
                                pointStrings.Add(pointvalue.ToString)
                            End If
                        Loop While dbReader.Read
                    ElseIf getInputPoints AndAlso Not IsDBNull(dbReader("OUTPUTPOINTS")) AndAlso CBool(dbReader("OUTPUTPOINTS")) Then
                        'populating INPUT for continuous variable
                        Dim range0 As Double = 0.0F
                        ' A null RANGE0 or RANGE100 again counts as 0 when computing the span.
                        If Not IsDBNull(dbReader("RANGE0")) Then range0 = CDbl(dbReader("RANGE0"))
                        Dim range100 As Double = 0.0F
                        If Not IsDBNull(dbReader("RANGE100")) Then range100 = CDbl(dbReader("RANGE100"))
                        Dim span As Double = range100 - range0
                        Dim transformType As ValtaRa.Constants.TrFunTypes = 0
                        ' The transform type comes from the first row and stays 0 when TRANSFCODE
                        ' is null.
                        If Not IsDBNull(dbReader("TRANSFCODE")) Then
                            transformType = CType(CInt(dbReader("TRANSFCODE")), ValtaRa.Constants.TrFunTypes)
                        End If
                        Do
                            If Not IsDBNull(dbReader("POINTVALUE")) AndAlso Not IsDBNull(dbReader("POINTRESOLUTION")) Then
                                resultPoint = New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)
                                resultPoint.Resolution = CInt(dbReader("POINTRESOLUTION"))
                                Dim tempOutputValue As ValtaRa.Value
                                Dim SN As Integer = resultPoint.SignificantNumbers
                                ' This point is scaled with _rangelow and _outputspan only to
                                ' obtain a resolution. It is not added to the list.
                                resultPoint = (New ValtaRa.Value(Me._rangelow, round) + New ValtaRa.Value(Me._outputspan, round) * resultPoint)
                                resultPoint.SignificantNumbers = Math.Min(SN, resultPoint.SignificantNumbers)

                                tempOutputValue = New ValtaRa.Value(CDbl(dbReader("POINTVALUE")), round)
                                ' The emitted point is RANGE0 + span * Pow2N(POINTVALUE), which
                                ' maps the stored value through the inverse-style transform into
                                ' the configured range.
                                tempOutputValue = New ValtaRa.Value(range0 + span * ValtaRa.TrFunction.Pow2N(CDbl(dbReader("POINTVALUE")), transformType), round)
                                ' tempOutputValue was built from a plain Double, so it takes its
                                ' resolution from the scaled point.
                                tempOutputValue.Resolution = resultPoint.Resolution
                                pointStrings.Add(tempOutputValue.ToString)
                                ' A null remark is stored as an empty string, keeping one
                                ' instruction for each point.
                                If Not IsDBNull(dbReader("REMARK")) Then
                                    instructions.Add(CStr(dbReader("REMARK")))
                                Else
                                    instructions.Add("")
                                End If
                            End If
                        Loop While dbReader.Read
                    End If
                End If
            End If
            ' This method closes the caller's reader, so the caller must not read from it
            ' afterwards.
            If Not (dbReader.IsClosed()) Then
                dbReader.Close()
            End If
        Catch
            If Not (dbReader.IsClosed()) Then
                dbReader.Close()
            End If
        End Try


        ' The result holds only formatted strings, in reader order, one for each row that passed
        ' its null checks.
        Return pointStrings
    End Function
End Class
