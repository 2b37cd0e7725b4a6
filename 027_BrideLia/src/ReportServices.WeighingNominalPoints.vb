' Turns the nominal calibration points of one procedure, read row by row from a data reader, into
' report records holding semicolon-separated text for each kind of point. The single function
' reads the first row to learn the procedure code, scalability mode, output-points flag and
' transfer code. It then picks one of eight loops, one for each combination of fixed or scaled
' points, input or output side, and the stored output-points flag. Each loop appends formatted
' values to one of four strings (linearity, eccentricity, repeatability, minimum weight) until the
' procedure code changes. The strings are finally wrapped in BxData.RecordObj items named after
' report fields. Class fields _bSwitch, _rangelow, _inputspan and _outputspan, shared with the
' rest of the partial class, steer the work and scale the values.
Imports System.ComponentModel
Imports ValtaRa
Imports ValtaRa.Constants
Imports ValleRo.Constants
Imports ValleRo.SysPar
Imports BxLibCS
Imports FensaVik
Imports ElreTix
Imports System.Data.SqlClient
Imports WelmeRex
Imports AldeNex
Imports ValleRo


Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

    ''' <summary>
    ''' Returns RecordObj items for the input-side field names when getInputPoints is True,
    ''' otherwise for the output-side names; slope scales fixed points that pass through a transfer
    ''' function. The reader must be positioned before its first row, because the method calls Read
    ''' itself, and it is closed before returning, even after an error.
    ''' </summary>
    Private Function GetNominalPointsForWI(ByVal TableName As String, ByVal getInputPoints As Boolean, ByVal dbreader As IDataReader, ByVal slope As Double) As ArrayList

        ' Collects the RecordObj results; it stays empty only if an exception is thrown before the
        ' first record is added.
        Dim RepObjects As New ArrayList
        ' Each accumulator grows as "value; value; " with a trailing separator, so a category with
        ' no rows stays an empty string.
        Dim InputStringPOINTS As String = ""
        Dim InputStringECCENTRICITY As String = ""
        Dim InputStringREPEATABILITY As String = ""
        Dim InputStringMINWEIGHT As String = ""
        ' Gets one entry per appended point across all four categories in reader order, using an
        ' empty entry when REMARK is null. It therefore lines up position by position with a
        ' single category string only when all rows share that category.
        Dim InputStringREMARK As String = ""

        ' Assigned from an Integer column through implicit conversion; codes outside the four
        ' handled categories are read but add nothing.
        Dim repeatTypecode As RepeatTypes
        ' The library-wide rounding default applies unless a Calibration table row overrides it.
        Dim RoundAwayFromZero As Boolean = Value.UseAwayFromZeroRounding
        ' Stays 0 when the first row's PROCCODE is null, so the loop then continues only through
        ' rows whose PROCCODE is also 0.
        Dim ProcCode As Integer
        Try
            ' When _bSwitch is set or the reader has no rows, everything is skipped and the Else
            ' branch at the end emits blank records for every field.
            If Not _bSwitch AndAlso dbreader.Read() Then
                ' Only table names containing "Calibration." carry the ROUNDAWAYFROMZERO column,
                ' so other tables must not index it.
                If TableName.Contains("Calibration.") Then
                    If Not IsDBNull(dbreader("ROUNDAWAYFROMZERO")) Then RoundAwayFromZero = CBool(dbreader("ROUNDAWAYFROMZERO"))
                End If
                ' Every loop below stops at the first row whose PROCCODE differs from this one, so
                ' only one procedure's points are read per call.
                If Not IsDBNull(dbreader("PROCCODE")) Then ProcCode = CInt(dbreader("PROCCODE"))
                ' Fixed scalability takes POINTVALUE as an absolute value, either raw or through
                ' the transfer function with slope. Any other mode treats POINTVALUE as a factor
                ' applied to the RANGE0 to RANGE100 span.
                If Not IsDBNull(dbreader("SCALABILITYCODE")) AndAlso CInt(dbreader("SCALABILITYCODE")) = ValtaRa.Constants.ScalabilityModes.Fixed Then
                    Dim pointValue As Value

                    ' The four branches cover getInputPoints against the OUTPUTPOINTS flag. If
                    ' OUTPUTPOINTS is null on the first row, no branch runs, the strings stay
                    ' empty and records with empty values are still produced.
                    If getInputPoints AndAlso Not IsDBNull(dbreader("OUTPUTPOINTS")) AndAlso Not CBool(dbreader("OUTPUTPOINTS")) Then
                        'Input points
                        'For One Scale Transducers or Weighing Systems, Input points are always calculated with Transfer Function = Normal
                        Do
                            ' Rows missing any required column are skipped entirely and add
                            ' neither a point nor a remark slot. The loop condition runs Read
                            ' before testing PROCCODE, so the row that ends the group is consumed
                            ' and not reprocessed.
                            If Not IsDBNull(dbreader("POINTVALUE")) AndAlso Not IsDBNull(dbreader("POINTRESOLUTION")) AndAlso Not IsDBNull(dbreader("REPEATTYPECODE")) Then
                                ' Fixed points on this side are reported as stored, only formatted
                                ' with the row's resolution.
                                pointValue = New Value(CDbl(dbreader("POINTVALUE")), RoundAwayFromZero)
                                pointValue.Resolution = CInt(dbreader("POINTRESOLUTION"))
                                repeatTypecode = CInt(dbreader("REPEATTYPECODE"))

                                ' In the input-side loops every handled category also appends to
                                ' the shared remark string, keeping one remark slot per reported
                                ' point.
                                If repeatTypecode = RepeatTypes.Linearity Then
                                    InputStringPOINTS &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        ' The "; " separator is appended even for a null remark,
                                        ' so the slot count still matches the number of points.
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.Eccentricity Then
                                    InputStringECCENTRICITY &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.Repeatability Then
                                    InputStringREPEATABILITY &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.MinimumWeight Then
                                    InputStringMINWEIGHT &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If
                                End If
                            End If
                        Loop While dbreader.Read() AndAlso Not IsDBNull(dbreader("PROCCODE")) AndAlso CInt(dbreader("PROCCODE")) = ProcCode

                    ElseIf Not getInputPoints AndAlso Not IsDBNull(dbreader("OUTPUTPOINTS")) AndAlso Not CBool(dbreader("OUTPUTPOINTS")) Then
                        'Output Points
                        'For One Scale Transducers or Weighing Systems, the Tranfer Functions 
                        'do only influence the normal points

                        Dim trFunNorm As TrFunTypes = 0
                        ' The transfer code is taken from the first row only and applies to every
                        ' row of the procedure.
                        If Not IsDBNull(dbreader("TRANSFCODE")) Then trFunNorm = CInt(dbreader("TRANSFCODE"))

                        Do
                            ' Unlike the raw-value branches, this loop also requires RANGE0,
                            ' because the computed value is offset by it.
                            If Not IsDBNull(dbreader("RANGE0")) AndAlso Not IsDBNull(dbreader("POINTVALUE")) AndAlso Not IsDBNull(dbreader("POINTRESOLUTION")) AndAlso Not IsDBNull(dbreader("REPEATTYPECODE")) Then

                                ' RANGE0 is reread on each row here, whereas the scaled branches
                                ' read the range once before their loop.
                                Dim min As Double = CDbl(dbreader("RANGE0"))
                                ' Transfer codes 256 and 0 make every point in this branch report
                                ' 0.0 instead of a computed value.
                                If trFunNorm = 256 Or trFunNorm = 0 Then
                                    pointValue = New Value(0.0, RoundAwayFromZero)
                                Else
                                    ' The point is shifted by the class field _rangelow, passed
                                    ' with the transfer code to TrFunction.PowN2, multiplied by
                                    ' slope and offset by RANGE0. For example, RANGE0 = 2, slope =
                                    ' 3 and a PowN2 result of 0.5 give 2 + 3 × 0.5 = 3.5.
                                    pointValue = New Value(min + slope * (TrFunction.PowN2(CDbl(dbreader("POINTVALUE")) - _rangelow, trFunNorm)), RoundAwayFromZero)
                                End If
                                ' Resolution is set after construction, so the computed value is
                                ' formatted with the stored point's resolution.
                                pointValue.Resolution = CInt(dbreader("POINTRESOLUTION"))
                                repeatTypecode = CInt(dbreader("REPEATTYPECODE"))

                                If repeatTypecode = RepeatTypes.Linearity Then
                                    ' Output-side loops do not touch the remark string; remark
                                    ' records are built only for input points.
                                    InputStringPOINTS &= pointValue.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.Eccentricity Then
                                    InputStringECCENTRICITY &= pointValue.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.Repeatability Then
                                    InputStringREPEATABILITY &= pointValue.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.MinimumWeight Then
                                    InputStringMINWEIGHT &= pointValue.ToString() & "; "
                                End If
                            End If
                        Loop While dbreader.Read() AndAlso Not IsDBNull(dbreader("PROCCODE")) AndAlso CInt(dbreader("PROCCODE")) = ProcCode

                    ElseIf Not getInputPoints AndAlso Not IsDBNull(dbreader("OUTPUTPOINTS")) AndAlso CBool(dbreader("OUTPUTPOINTS")) Then
                        'Output Points
                        'For One Scale Transducers or Weighing Systems, the Tranfer Functions 
                        'do only influence the normal points

                        Do
                            ' Same raw copy as the first input branch, but without remarks,
                            ' because output records have no remark fields.
                            If Not IsDBNull(dbreader("POINTVALUE")) AndAlso Not IsDBNull(dbreader("POINTRESOLUTION")) AndAlso Not IsDBNull(dbreader("REPEATTYPECODE")) Then
                                pointValue = New Value(CDbl(dbreader("POINTVALUE")), RoundAwayFromZero)
                                pointValue.Resolution = CInt(dbreader("POINTRESOLUTION"))
                                repeatTypecode = CInt(dbreader("REPEATTYPECODE"))

                                If repeatTypecode = RepeatTypes.Linearity Then
                                    InputStringPOINTS &= pointValue.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.Eccentricity Then
                                    InputStringECCENTRICITY &= pointValue.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.Repeatability Then
                                    InputStringREPEATABILITY &= pointValue.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.MinimumWeight Then
                                    InputStringMINWEIGHT &= pointValue.ToString() & "; "
                                End If
                            End If
                        Loop While dbreader.Read() AndAlso Not IsDBNull(dbreader("PROCCODE")) AndAlso CInt(dbreader("PROCCODE")) = ProcCode

                    ElseIf getInputPoints AndAlso Not IsDBNull(dbreader("OUTPUTPOINTS")) AndAlso CBool(dbreader("OUTPUTPOINTS")) Then
                        'Input points
                        'For One Scale Transducers or Weighing Systems, Input points are always calculated with Transfer Function = Normal
                        Dim trFunNorm As TrFunTypes = 0
                        ' As in the other transfer branch, the code is fixed by the first row.
                        ' This branch has no 0 or 256 special case, so every code goes through
                        ' Pow2N.
                        If Not IsDBNull(dbreader("TRANSFCODE")) Then trFunNorm = CInt(dbreader("TRANSFCODE"))
                        Do
                            ' RANGE0 is required because it is the offset added to the transformed
                            ' point.
                            If Not IsDBNull(dbreader("RANGE0")) AndAlso Not IsDBNull(dbreader("POINTVALUE")) AndAlso Not IsDBNull(dbreader("POINTRESOLUTION")) AndAlso Not IsDBNull(dbreader("REPEATTYPECODE")) Then

                                Dim min As Double = CDbl(dbreader("RANGE0"))
                                ' Same shape as the output transfer formula, but it calls
                                ' TrFunction.Pow2N instead of PowN2: RANGE0 + slope ×
                                ' Pow2N(POINTVALUE − _rangelow, code).
                                pointValue = New Value(min + slope * (TrFunction.Pow2N(CDbl(dbreader("POINTVALUE")) - _rangelow, trFunNorm)), RoundAwayFromZero)
                                pointValue.Resolution = CInt(dbreader("POINTRESOLUTION"))
                                repeatTypecode = CInt(dbreader("REPEATTYPECODE"))
                                ' Remarks are collected here even though the values come from the
                                ' transfer function, because this is an input-side request.
                                If repeatTypecode = RepeatTypes.Linearity Then
                                    InputStringPOINTS &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.Eccentricity Then
                                    InputStringECCENTRICITY &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.Repeatability Then
                                    InputStringREPEATABILITY &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.MinimumWeight Then
                                    InputStringMINWEIGHT &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                End If
                            End If
                        Loop While dbreader.Read() AndAlso Not IsDBNull(dbreader("PROCCODE")) AndAlso CInt(dbreader("PROCCODE")) = ProcCode
                    End If

                Else

                    ' Non-fixed points are scaled linearly between RANGE0 and RANGE100 and are not
                    ' passed through the transfer function in this branch.
                    If getInputPoints AndAlso Not IsDBNull(dbreader("OUTPUTPOINTS")) AndAlso Not CBool(dbreader("OUTPUTPOINTS")) Then
                        'Input points
                        'Output points are not calculated with Transfer Function
                        Dim dbtmpV0 As Double = 0
                        ' RANGE0 and RANGE100 are read once from the first row; a null end counts
                        ' as 0, so a null RANGE100 with RANGE0 = 5 gives a span of −5.
                        If Not IsDBNull(dbreader("RANGE0")) Then dbtmpV0 = CDbl(dbreader("RANGE0"))
                        Dim dbtmpV100 As Double = 0
                        If Not IsDBNull(dbreader("RANGE100")) Then dbtmpV100 = CDbl(dbreader("RANGE100"))
                        ' The span multiplies each factor. For example, RANGE0 = 4 and RANGE100 =
                        ' 20 give a span of 16, so a point of 0.5 becomes 4 + 16 × 0.5 = 12.
                        Dim dbtmpDif As Double = dbtmpV100 - dbtmpV0
                        Do
                            If Not IsDBNull(dbreader("POINTVALUE")) AndAlso Not IsDBNull(dbreader("POINTRESOLUTION")) AndAlso Not IsDBNull(dbreader("REPEATTYPECODE")) Then
                                ' The stored factor is wrapped first so its resolution can fix how
                                ' many significant digits it carries.
                                Dim pointvalue2 As New Value(CDbl(dbreader("POINTVALUE")), RoundAwayFromZero)
                                pointvalue2.Resolution = CInt(dbreader("POINTRESOLUTION"))
                                ' The significant-digit count must be captured before the
                                ' arithmetic replaces pointvalue2.
                                Dim nrOfSignNum As Integer = pointvalue2.SignificantNumbers
                                ' Computes RANGE0 + span × factor with Value operators, so the
                                ' result is a new Value and no longer carries the resolution set
                                ' above.
                                pointvalue2 = New Value(dbtmpV0, RoundAwayFromZero) + New Value(dbtmpDif, RoundAwayFromZero) * pointvalue2
                                ' The result keeps no more significant digits than the stored
                                ' factor had. For example, a 3-digit factor with a 5-digit result
                                ' is cut back to 3.
                                pointvalue2.SignificantNumbers = Math.Min(nrOfSignNum, pointvalue2.SignificantNumbers)
                                repeatTypecode = CInt(dbreader("REPEATTYPECODE"))

                                If repeatTypecode = RepeatTypes.Linearity Then
                                    InputStringPOINTS &= pointvalue2.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.Eccentricity Then
                                    InputStringECCENTRICITY &= pointvalue2.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.Repeatability Then
                                    InputStringREPEATABILITY &= pointvalue2.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.MinimumWeight Then
                                    InputStringMINWEIGHT &= pointvalue2.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                End If
                            End If
                        Loop While dbreader.Read() AndAlso Not IsDBNull(dbreader("PROCCODE")) AndAlso CInt(dbreader("PROCCODE")) = ProcCode

                    ElseIf Not getInputPoints AndAlso Not IsDBNull(dbreader("OUTPUTPOINTS")) AndAlso Not CBool(dbreader("OUTPUTPOINTS")) Then
                        'Output points
                        Dim dbtmpV0 As Double = 0
                        ' Range ends are read from the first row only, as in the other scaled
                        ' branches.
                        If Not IsDBNull(dbreader("RANGE0")) Then dbtmpV0 = CDbl(dbreader("RANGE0"))
                        Dim dbtmpV100 As Double = 0
                        If Not IsDBNull(dbreader("RANGE100")) Then dbtmpV100 = CDbl(dbreader("RANGE100"))
                        Dim dbtmpDif As Double = dbtmpV100 - dbtmpV0

                        Dim TrFunInv As TrFunTypes = 0
                        ' The transfer code also comes from the first row only; null counts as 0,
                        ' which makes every point 0.0 below.
                        If Not IsDBNull(dbreader("TRANSFCODE")) Then TrFunInv = CInt(dbreader("TRANSFCODE"))

                        Do
                            If Not IsDBNull(dbreader("POINTVALUE")) AndAlso Not IsDBNull(dbreader("POINTRESOLUTION")) AndAlso Not IsDBNull(dbreader("REPEATTYPECODE")) Then
                                ' InputValue is built only to work out the resolution of the
                                ' reported output value.
                                Dim InputValue As New Value(CDbl(dbreader("POINTVALUE")), RoundAwayFromZero)
                                InputValue.Resolution = CInt(dbreader("POINTRESOLUTION"))
                                Dim pointvalue2 As Value
                                Dim nrOfSignNum As Integer = InputValue.SignificantNumbers
                                ' Maps the factor onto the input range with the class fields
                                ' _rangelow and _inputspan, then caps the significant digits as in
                                ' the other scaled branches.
                                InputValue = New Value(_rangelow, RoundAwayFromZero) + New Value(_inputspan, RoundAwayFromZero) * InputValue
                                InputValue.SignificantNumbers = Math.Min(nrOfSignNum, InputValue.SignificantNumbers)
                                ' Codes 256 and 0 report 0.0 for every point, as in the fixed
                                ' output branch.
                                If TrFunInv = 256 Or TrFunInv = 0 Then
                                    pointvalue2 = New Value(0.0, RoundAwayFromZero)
                                Else
                                    ' The raw POINTVALUE, not the rescaled InputValue, goes to
                                    ' PowN2, and the result is mapped onto RANGE0 + span × result.
                                    pointvalue2 = New Value(dbtmpV0 + dbtmpDif * (TrFunction.PowN2(CDbl(dbreader("POINTVALUE")), TrFunInv)), RoundAwayFromZero)
                                End If
                                ' Only InputValue's resolution is carried to the output; its value
                                ' and capped significant digits are not used further.
                                pointvalue2.Resolution = InputValue.Resolution
                                repeatTypecode = CInt(dbreader("REPEATTYPECODE"))
                                If repeatTypecode = RepeatTypes.Linearity Then
                                    InputStringPOINTS &= pointvalue2.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.Eccentricity Then
                                    InputStringECCENTRICITY &= pointvalue2.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.Repeatability Then
                                    InputStringREPEATABILITY &= pointvalue2.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.MinimumWeight Then
                                    InputStringMINWEIGHT &= pointvalue2.ToString() & "; "
                                End If


                            End If
                        Loop While dbreader.Read() AndAlso Not IsDBNull(dbreader("PROCCODE")) AndAlso CInt(dbreader("PROCCODE")) = ProcCode

                    ElseIf Not getInputPoints AndAlso Not IsDBNull(dbreader("OUTPUTPOINTS")) AndAlso CBool(dbreader("OUTPUTPOINTS")) Then
                        'Output points
                        'Output points are not calculated with Transfer Function
                        Dim dbtmpV0 As Double = 0
                        ' Same linear scaling as the first scaled branch, but without remarks
                        ' because this is output data.
                        If Not IsDBNull(dbreader("RANGE0")) Then dbtmpV0 = CDbl(dbreader("RANGE0"))
                        Dim dbtmpV100 As Double = 0
                        If Not IsDBNull(dbreader("RANGE100")) Then dbtmpV100 = CDbl(dbreader("RANGE100"))
                        Dim dbtmpDif As Double = dbtmpV100 - dbtmpV0

                        Do
                            If Not IsDBNull(dbreader("POINTVALUE")) AndAlso Not IsDBNull(dbreader("POINTRESOLUTION")) AndAlso Not IsDBNull(dbreader("REPEATTYPECODE")) Then

                                Dim pointvalue2 As New Value(CDbl(dbreader("POINTVALUE")), RoundAwayFromZero)
                                pointvalue2.Resolution = CInt(dbreader("POINTRESOLUTION"))
                                Dim nrOfSignNum As Integer = pointvalue2.SignificantNumbers
                                ' Computes RANGE0 + span × factor as in the input branch, and the
                                ' next line applies the same significant-digit cap.
                                pointvalue2 = New Value(dbtmpV0, RoundAwayFromZero) + New Value(dbtmpDif, RoundAwayFromZero) * pointvalue2
                                pointvalue2.SignificantNumbers = Math.Min(nrOfSignNum, pointvalue2.SignificantNumbers)
                                repeatTypecode = CInt(dbreader("REPEATTYPECODE"))

                                If repeatTypecode = RepeatTypes.Linearity Then
                                    InputStringPOINTS &= pointvalue2.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.Eccentricity Then
                                    InputStringECCENTRICITY &= pointvalue2.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.Repeatability Then
                                    InputStringREPEATABILITY &= pointvalue2.ToString() & "; "
                                ElseIf repeatTypecode = RepeatTypes.MinimumWeight Then
                                    InputStringMINWEIGHT &= pointvalue2.ToString() & "; "
                                End If
                            End If
                        Loop While dbreader.Read() AndAlso Not IsDBNull(dbreader("PROCCODE")) AndAlso CInt(dbreader("PROCCODE")) = ProcCode

                    ElseIf getInputPoints AndAlso Not IsDBNull(dbreader("OUTPUTPOINTS")) AndAlso CBool(dbreader("OUTPUTPOINTS")) Then
                        'Input points
                        Dim dbtmpV0 As Double = 0
                        ' Range ends come from the first row only and a null end counts as 0.
                        If Not IsDBNull(dbreader("RANGE0")) Then dbtmpV0 = CDbl(dbreader("RANGE0"))
                        Dim dbtmpV100 As Double = 0
                        If Not IsDBNull(dbreader("RANGE100")) Then dbtmpV100 = CDbl(dbreader("RANGE100"))
                        Dim dbtmpDif As Double = dbtmpV100 - dbtmpV0

                        Dim TrFunInv As TrFunTypes = 0
                        ' As in the other scaled branches, the transfer code comes from the first
                        ' row only; it is passed to Pow2N with no 0 or 256 special case.
                        If Not IsDBNull(dbreader("TRANSFCODE")) Then TrFunInv = CInt(dbreader("TRANSFCODE"))

                        Do
                            If Not IsDBNull(dbreader("POINTVALUE")) AndAlso Not IsDBNull(dbreader("POINTRESOLUTION")) AndAlso Not IsDBNull(dbreader("REPEATTYPECODE")) Then
                                ' InputValue again serves only to derive the resolution of the
                                ' reported value.
                                Dim InputValue As New Value(CDbl(dbreader("POINTVALUE")), RoundAwayFromZero)
                                InputValue.Resolution = CInt(dbreader("POINTRESOLUTION"))
                                Dim pointValue As Value
                                Dim nrOfSignNum As Integer = InputValue.SignificantNumbers
                                ' This branch scales by the class field _outputspan, where the
                                ' other inverse branch uses _inputspan; the offset is _rangelow in
                                ' both.
                                InputValue = New Value(_rangelow, RoundAwayFromZero) + New Value(_outputspan, RoundAwayFromZero) * InputValue
                                InputValue.SignificantNumbers = Math.Min(nrOfSignNum, InputValue.SignificantNumbers)
                                ' Computed from the raw POINTVALUE: RANGE0 + span ×
                                ' Pow2N(POINTVALUE, code). For example, RANGE0 = 0, span = 10 and
                                ' a Pow2N result of 0.25 give 2.5.
                                pointValue = New Value(dbtmpV0 + (dbtmpDif * TrFunction.Pow2N(CDbl(dbreader("POINTVALUE")), TrFunInv)), RoundAwayFromZero)
                                ' Formatting follows the resolution of the rescaled input value,
                                ' not the stored point's resolution.
                                pointValue.Resolution = InputValue.Resolution
                                repeatTypecode = CInt(dbreader("REPEATTYPECODE"))

                                If repeatTypecode = RepeatTypes.Linearity Then
                                    InputStringPOINTS &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.Eccentricity Then
                                    InputStringECCENTRICITY &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.Repeatability Then
                                    InputStringREPEATABILITY &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                ElseIf repeatTypecode = RepeatTypes.MinimumWeight Then
                                    InputStringMINWEIGHT &= pointValue.ToString() & "; "
                                    If Not IsDBNull(dbreader("REMARK")) Then
                                        InputStringREMARK &= CStr(dbreader("REMARK")) & "; "
                                    Else
                                        InputStringREMARK &= "; "
                                    End If

                                End If
                            End If
                        Loop While dbreader.Read() AndAlso Not IsDBNull(dbreader("PROCCODE")) AndAlso CInt(dbreader("PROCCODE")) = ProcCode
                    End If
                End If
                ' Input requests yield four value records and four remark records; output requests
                ' yield four value records and none for remarks.
                If getInputPoints Then
                    ' The type argument is always String, because it is taken from the accumulator
                    ' string itself.
                    Dim repObj As New BxData.RecordObj(TableName, "NOMINALINPUTVALUES", InputStringPOINTS.GetType(), InputStringPOINTS, 1)
                    ' Any table other than "Calibration.Procedure" always gets the record; that
                    ' table gets it only when the text is not blank after trimming.
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALECCENTRICITYINPUTVALUES", InputStringECCENTRICITY.GetType(), InputStringECCENTRICITY, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALREPEATABILITYINPUTVALUES", InputStringREPEATABILITY.GetType(), InputStringREPEATABILITY, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALMINWEIGHTINPUTVALUES", InputStringMINWEIGHT.GetType(), InputStringMINWEIGHT, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)

                    ' A remark string of only separators, such as "; ; ", is not blank after
                    ' trimming, so remark records pass the Calibration.Procedure filter whenever
                    ' any point was added.
                    repObj = New BxData.RecordObj(TableName, "NOMINALREMARKS", InputStringREMARK.GetType(), InputStringREMARK, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                    ' All four remark fields receive the same combined remark string; it is not
                    ' split by category.
                    repObj = New BxData.RecordObj(TableName, "NOMINALECCENTRICITYREMARKS", InputStringREMARK.GetType(), InputStringREMARK, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALREPEATABILITYREMARKS", InputStringREMARK.GetType(), InputStringREMARK, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALMINWEIGHTREMARKS", InputStringREMARK.GetType(), InputStringREMARK, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                Else
                    ' Output requests add no remark records, matching the output loops, which
                    ' never fill the remark string.
                    Dim repObj As New BxData.RecordObj(TableName, "NOMINALOUTPUTVALUES", InputStringPOINTS.GetType(), InputStringPOINTS, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALECCENTRICITYOUTPUTVALUES", InputStringECCENTRICITY.GetType(), InputStringECCENTRICITY, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALREPEATABILITYOUTPUTVALUES", InputStringREPEATABILITY.GetType(), InputStringREPEATABILITY, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALMINWEIGHTOUTPUTVALUES", InputStringMINWEIGHT.GetType(), InputStringMINWEIGHT, 1)
                    If Not TableName = "Calibration.Procedure" Or (TableName = "Calibration.Procedure" AndAlso repObj.Value.ToString.Trim.Length > 0) Then RepObjects.Add(repObj)
                End If
            Else
                ' With no rows or with _bSwitch set, every field is emitted with an empty value.
                ' The Calibration.Procedure blank filter is not applied here, so blank records
                ' reach that table too.
                If getInputPoints Then
                    ' The accumulator is passed only for its String type; the value itself is an
                    ' empty literal.
                    Dim repObj As New BxData.RecordObj(TableName, "NOMINALINPUTVALUES", InputStringPOINTS.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALECCENTRICITYINPUTVALUES", InputStringECCENTRICITY.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALREPEATABILITYINPUTVALUES", InputStringREPEATABILITY.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALMINWEIGHTINPUTVALUES", InputStringMINWEIGHT.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALREMARKS", InputStringREMARK.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALECCENTRICITYREMARKS", InputStringREMARK.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALREPEATABILITYREMARKS", InputStringREMARK.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALMINWEIGHTREMARKS", InputStringREMARK.GetType(), "", 1)
                    RepObjects.Add(repObj)
                Else
                    Dim repObj As New BxData.RecordObj(TableName, "NOMINALOUTPUTVALUES", InputStringPOINTS.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALECCENTRICITYOUTPUTVALUES", InputStringECCENTRICITY.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALREPEATABILITYOUTPUTVALUES", InputStringREPEATABILITY.GetType(), "", 1)
                    RepObjects.Add(repObj)
                    repObj = New BxData.RecordObj(TableName, "NOMINALMINWEIGHTOUTPUTVALUES", InputStringMINWEIGHT.GetType(), "", 1)
                    RepObjects.Add(repObj)
                End If
            End If
            ' The method closes the caller's reader, so the caller must not read from it
            ' afterwards.
            If Not dbreader.IsClosed Then dbreader.Close()
        Catch ex As Exception
            ' Any exception is swallowed after closing the reader, and the records gathered so far
            ' are returned, possibly none.
            If Not dbreader.IsClosed Then dbreader.Close()
        End Try
        ' The list may be partial after an error; callers cannot tell a swallowed failure from a
        ' real result.
        Return RepObjects
    End Function
End Class
