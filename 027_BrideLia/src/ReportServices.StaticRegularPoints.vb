' Turns calibration data read from an IDataReader into flat lists of RecordObj report fields, each
' tagged with a section path, a field name, a value type, the display text and 1.
' GetMaxUncertaintyForSwitchPoints scans every row to choose set and reset expanded uncertainties
' and returns four records. GetStaticRegularPoints emits ten fields per point for a fixed fifty
' points. Both methods close the reader themselves, so the caller cannot reuse it afterwards.
' Numbers are formatted through Value using a per-row round-away-from-zero flag, and missing
' readings are shown as text from GetReadingStatus.
Imports System.Data.SqlClient
Imports ValleRo.BxData
Imports ValleRo
Imports ValtaRa
Imports ValtaRa.Constants
Imports SelsaRel
Imports WelmeRex
Imports WelmeRexExt
Imports ElreTix
Imports Aldero.Data
Imports BxLibCS
Imports PrivoTia

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements IReportServices

#Region " PrintBitForInstrument Private Methods "
    ''' <summary>
    ''' This method returns an arraylist of Maximum Uncertainty of Instrument
    ''' </summary>
    ''' <param name="dbReader"></param>
    ''' <returns>An ArrayList of Maximum Uncertainty</returns>
    ''' <remarks>
    ''' </remarks>
    Private Shared Function GetMaxUncertaintyForSwitchPoints(ByVal dbReader As IDataReader) As ArrayList

        Dim maxUncertaintyList As New ArrayList
        Dim recObj As RecordObj = Nothing

        ' The two resolutions live outside the loop. A row whose resolution column is null
        ' therefore reuses the last non-null value seen, or 0 until one appears.
        Dim setErrorValueResol As Integer
        Dim resetErrorValueResol As Integer
        ' setErrorValue and setExpandedUnrt hold the largest absolute set error so far and the
        ' expanded uncertainty of the row that gave it. setBiggestExpandedUnrt holds the largest
        ' expanded uncertainty over all rows, whatever their error. Because all start at 0, an
        ' uncertainty of 0 or below never raises them.
        Dim setErrorValue As Double = 0
        Dim setExpandedUnrt As Double = 0
        Dim setBiggestExpandedUnrt As Double = 0
        Dim resetErrorValue As Double = 0
        Dim resetExpandedUnrt As Double = 0
        Dim resetBiggestExpandedUnrt As Double = 0
        Dim useAwayFromZeroRounding As Boolean = Value.UseAwayFromZeroRounding
        While dbReader.Read()

            ' The flag starts at the Value default and is overwritten by each row that carries
            ' one. It then applies to later rows and to the final formatting below, so the last
            ' non-null row decides the output rounding.
            If Not IsDBNull(dbReader("ROUNDAWAYFROMZERO")) Then useAwayFromZeroRounding = CBool(dbReader("ROUNDAWAYFROMZERO"))

            If dbReader("SETERRORVALUERESOL") IsNot DBNull.Value Then setErrorValueResol = CInt(dbReader("SETERRORVALUERESOL"))

            If dbReader("RESETERRORVALUERESOL") IsNot DBNull.Value Then resetErrorValueResol = CInt(dbReader("RESETERRORVALUERESOL"))

            ' Only rows with a set expanded uncertainty take part in the set comparison. Rows
            ' without one are skipped on the set side even if they carry an error value.
            If dbReader("SETEXPANDEDUNCERTAINTY") IsNot DBNull.Value Then
                Dim rowSetErrorValue As Double
                If dbReader("SETERRORVALUE") Is DBNull.Value Then
                    ' With no error value, the resolution number itself is used as the row's error
                    ' magnitude in the comparison.
                    rowSetErrorValue = setErrorValueResol
                Else
                    ' The error is rounded to its resolution before comparing. Two errors that
                    ' differ only beyond that resolution therefore count as equal and fall through
                    ' to the uncertainty tie-break.
                    rowSetErrorValue = Math.Abs(CDbl(Value.FormatByResolution(CDbl(dbReader("SETERRORVALUE")), setErrorValueResol, useAwayFromZeroRounding)))
                End If
                ' Keeps the row with the largest absolute set error and breaks ties by the larger
                ' expanded uncertainty. Example: rows (error -0.3, U 0.2), (0.3, 0.5), (0.1, 0.9)
                ' first give error 0.3 with U 0.2. The tie then lifts U to 0.5, and the third row
                ' loses. The at-max-error value is 0.5, while the check below records 0.9 as the
                ' biggest.
                If (rowSetErrorValue > setErrorValue) Or _
                   ((rowSetErrorValue = setErrorValue) AndAlso _
                    (CDbl(dbReader("SETEXPANDEDUNCERTAINTY")) > setExpandedUnrt)) Then
                    setErrorValue = rowSetErrorValue
                    setExpandedUnrt = CDbl(dbReader("SETEXPANDEDUNCERTAINTY"))
                End If
                If CDbl(dbReader("SETEXPANDEDUNCERTAINTY")) > setBiggestExpandedUnrt Then setBiggestExpandedUnrt = CDbl(dbReader("SETEXPANDEDUNCERTAINTY"))
            End If

            'Set the reset error values
            If dbReader("RESETEXPANDEDUNCERTAINTY") IsNot DBNull.Value Then
                Dim rowResetErrorValue As Double
                If dbReader("RESETERRORVALUE") Is DBNull.Value Then
                    rowResetErrorValue = resetErrorValueResol
                Else
                    rowResetErrorValue = Math.Abs(CDbl(Value.FormatByResolution(CDbl(dbReader("RESETERRORVALUE")), resetErrorValueResol, useAwayFromZeroRounding)))
                End If
                ' The reset side repeats the set logic with its own resolution and running maxima.
                ' Set and reset choices are independent and may come from different rows.
                If (rowResetErrorValue > resetErrorValue) Or _
                   ((rowResetErrorValue = resetErrorValue) AndAlso _
                    (CDbl(dbReader("RESETEXPANDEDUNCERTAINTY")) > resetExpandedUnrt)) Then
                    resetErrorValue = rowResetErrorValue
                    resetExpandedUnrt = CDbl(dbReader("RESETEXPANDEDUNCERTAINTY"))
                End If
                If CDbl(dbReader("RESETEXPANDEDUNCERTAINTY")) > resetBiggestExpandedUnrt Then resetBiggestExpandedUnrt = CDbl(dbReader("RESETEXPANDEDUNCERTAINTY"))
            End If

        End While

        ' The reader is closed here, before any records are built, so it is no longer usable by
        ' the caller.
        dbReader.Close()
        ' A biggest uncertainty of 0 (no rows, all null, or none above 0) yields empty text for
        ' both set fields rather than "0". The at-max-error value is taken from a row that also
        ' fed the biggest, so it can never exceed it, and testing only the biggest covers both
        ' fields.
        If setBiggestExpandedUnrt = 0 Then
            ' The type argument is String's type, obtained from the ToString of a Double. The list
            ' order is fixed: max set, set at max error, max reset, reset at max error.
            recObj = New RecordObj("Calibration.Results", "SWMAXSETEXPANDEDUNCERTAINTY", setBiggestExpandedUnrt.ToString.GetType, "", 1)
            maxUncertaintyList.Add(recObj)
            recObj = New RecordObj("Calibration.Results", "SWEXPANDEDUNCERTAINTYATMAXSETERROR", setExpandedUnrt.ToString.GetType, "", 1)
            maxUncertaintyList.Add(recObj)
        Else
            ' Value is built from the number's string form. If its Resolution is above 5 it is
            ' lowered to 5 before Reading supplies the printed text.
            Dim sfSetMaxExpUnrt As New Value(CStr(setBiggestExpandedUnrt), useAwayFromZeroRounding)
            If sfSetMaxExpUnrt.Resolution > 5 Then sfSetMaxExpUnrt.Resolution = 5
            recObj = New RecordObj("Calibration.Results", "SWMAXSETEXPANDEDUNCERTAINTY", setBiggestExpandedUnrt.ToString.GetType, sfSetMaxExpUnrt.Reading.ToString, 1)
            maxUncertaintyList.Add(recObj)

            Dim sfSetExpandedUnrt As New Value(CStr(setExpandedUnrt), useAwayFromZeroRounding)
            If sfSetExpandedUnrt.Resolution > 5 Then sfSetExpandedUnrt.Resolution = 5
            recObj = New RecordObj("Calibration.Results", "SWEXPANDEDUNCERTAINTYATMAXSETERROR", setExpandedUnrt.ToString.GetType, sfSetExpandedUnrt.Reading.ToString, 1)
            maxUncertaintyList.Add(recObj)
        End If

        ' The reset pair follows the same rule: empty text when nothing above 0 was seen,
        ' formatted and capped text otherwise.
        If resetBiggestExpandedUnrt = 0 Then
            recObj = New RecordObj("Calibration.Results", "SWMAXRESETEXPANDEDUNCERTAINTY", resetBiggestExpandedUnrt.ToString.GetType, "", 1)
            maxUncertaintyList.Add(recObj)
            recObj = New RecordObj("Calibration.Results", "SWEXPANDEDUNCERTAINTYATMAXRESETERROR", resetExpandedUnrt.ToString.GetType, "", 1)
            maxUncertaintyList.Add(recObj)
        Else
            Dim sfResetMaxExpUnrt As New Value(CStr(resetBiggestExpandedUnrt), useAwayFromZeroRounding)
            If sfResetMaxExpUnrt.Resolution > 5 Then sfResetMaxExpUnrt.Resolution = 5
            recObj = New RecordObj("Calibration.Results", "SWMAXRESETEXPANDEDUNCERTAINTY", resetBiggestExpandedUnrt.ToString.GetType, sfResetMaxExpUnrt.Reading.ToString, 1)
            maxUncertaintyList.Add(recObj)

            Dim sfResetExpandedUnrt As New Value(CStr(resetExpandedUnrt), useAwayFromZeroRounding)
            If sfResetExpandedUnrt.Resolution > 5 Then sfResetExpandedUnrt.Resolution = 5
            recObj = New RecordObj("Calibration.Results", "SWEXPANDEDUNCERTAINTYATMAXRESETERROR", resetExpandedUnrt.ToString.GetType, sfResetExpandedUnrt.Reading.ToString, 1)
            maxUncertaintyList.Add(recObj)
        End If
        ' Both branches of each test add two records, so the list always holds exactly four, in
        ' the order above.
        Return maxUncertaintyList

    End Function

    ''' <summary>
    ''' This method returns an arraylist of static regular points of a particular instrument
    ''' </summary>
    ''' <param name="dbReader"></param>
    ''' <returns>An ArrayList of calibration points</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetStaticRegularPoints(ByVal dbReader As IDataReader) As ArrayList

        Dim staticRegPointsList As New ArrayList
        Dim recObj As RecordObj
        Dim selected As Boolean = False
        Dim useAwayFromZeroRounding As Boolean = Value.UseAwayFromZeroRounding
        ' Exactly fifty point slots are produced with ten records each, so the list always has 500
        ' entries in a fixed order. Rows after the fiftieth are never read before the reader is
        ' closed.
        For j As Integer = 1 To 50
            ' When the reader has no row for a slot, the else branch still adds all ten fields
            ' with empty text. Report fields for absent points therefore exist but are blank.
            If dbReader.Read Then
                ' As in the switch-point method, the rounding flag carries forward from the last
                ' row that set it.
                If Not IsDBNull(dbReader("ROUNDAWAYFROMZERO")) Then useAwayFromZeroRounding = CBool(dbReader("ROUNDAWAYFROMZERO"))

                ' errValueResolution has an initializer, so it resets to 0 for each row. It drives
                ' the formatting of ERROR, ABSOLUTEERROR and ERRORLIMIT.
                Dim errValueResolution As Integer = 0

                ' These are declared without an initializer, so VB keeps their value across loop
                ' iterations. A row with a null resolution column reuses the previous row's
                ' resolution, or 0 for the first row.
                Dim inputResolution As Integer
                Dim outputResolution As Integer
                If IsDBNull(dbReader("INPUTRESOLUTION")) = False Then inputResolution = CInt(dbReader("INPUTRESOLUTION"))
                If IsDBNull(dbReader("OUTPUTRESOLUTION")) = False Then outputResolution = CInt(dbReader("OUTPUTRESOLUTION"))
                If IsDBNull(dbReader("ERRORVALUERESOL")) = False Then _
                    errValueResolution = CInt(dbReader("ERRORVALUERESOL"))

                ' A missing reading shows the reading status text when the row has a status code,
                ' otherwise blank. For example, a null INPUT with a status code gives INPUTj that
                ' status's text.
                If dbReader("INPUT") Is DBNull.Value Then
                    If dbReader("INPUTREADINGSTATUSCODE") Is DBNull.Value Then
                        recObj = New RecordObj( _
                         "Calibration.Calibration_Points_in_Rows.Process_Instruments", "INPUT" & j, j.ToString.GetType, "", 1)
                    Else
                        recObj = New RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Process_Instruments", "INPUT" & j, j.ToString.GetType, GetReadingStatus(CType(dbReader("INPUTREADINGSTATUSCODE"), ReadingStatuses)), 1)
                    End If
                Else
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Process_Instruments", "INPUT" & j, j.ToString.GetType, Value.FormatByResolution(CDbl(dbReader("INPUT")), inputResolution, useAwayFromZeroRounding), 1)
                End If
                staticRegPointsList.Add(recObj)
                ' Output follows the same rule with its own status code and resolution.
                If dbReader("OUTPUT") Is DBNull.Value Then
                    If dbReader("OUTPUTREADINGSTATUSCODE") Is DBNull.Value Then
                        recObj = New RecordObj( _
                             "Calibration.Calibration_Points_in_Rows.Process_Instruments", "OUTPUT" & j, j.ToString.GetType, "", 1)
                    Else
                        recObj = New RecordObj( _
                             "Calibration.Calibration_Points_in_Rows.Process_Instruments", "OUTPUT" & j, j.ToString.GetType, GetReadingStatus(CType(dbReader("OUTPUTREADINGSTATUSCODE"), ReadingStatuses)), 1)
                    End If
                Else
                    recObj = New RecordObj( _
                         "Calibration.Calibration_Points_in_Rows.Process_Instruments", "OUTPUT" & j, j.ToString.GetType, Value.FormatByResolution(CDbl(dbReader("OUTPUT")), outputResolution, useAwayFromZeroRounding), 1)
                End If
                staticRegPointsList.Add(recObj)
                ' A missing error depends on either status code. If input or output has one, the
                ' field shows the ValueNotAvailable text, so a point with only an input status
                ' reports that status for INPUT and "not available" for ERROR. ABSOLUTEERROR and
                ' ERRORSIGNIFICANCE use the same rule.
                If dbReader("ERRORVALUE") Is DBNull.Value Then
                    If (Not dbReader("INPUTREADINGSTATUSCODE") Is DBNull.Value) Or (Not dbReader("OUTPUTREADINGSTATUSCODE") Is DBNull.Value) Then
                        recObj = New RecordObj( _
                         "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERROR" & j, j.ToString.GetType, GetReadingStatus(ReadingStatuses.ValueNotAvailable), 1)
                    Else
                        recObj = New RecordObj( _
                         "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERROR" & j, j.ToString.GetType, "", 1)
                    End If
                Else
                    recObj = New RecordObj( _
                     "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERROR" & j, j.ToString.GetType, Value.FormatByResolution(CDbl(dbReader("ERRORVALUE")), errValueResolution, useAwayFromZeroRounding), 1)
                End If
                staticRegPointsList.Add(recObj)

                'Input Uncertainty 
                If dbReader("IUNCERT") Is DBNull.Value Then
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Process_Instruments", "INPUTUNCERTAINTY" & j, j.ToString.GetType, "", 1)
                Else
                    ' Uncertainties are not formatted with a column resolution. Each one is
                    ' wrapped in Value from its string form, with Resolution capped at 5, the same
                    ' treatment as the switch-point totals. Output and expanded uncertainty below
                    ' are handled identically.
                    Dim sfIUncert As New Value(CStr(dbReader("IUNCERT")), useAwayFromZeroRounding)
                    If sfIUncert.Resolution > 5 Then sfIUncert.Resolution = 5
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Process_Instruments", "INPUTUNCERTAINTY" & j, j.ToString.GetType, CStr(sfIUncert.Reading), 1)
                End If
                staticRegPointsList.Add(recObj)

                'Output Uncertainty
                If dbReader("OUNCERT") Is DBNull.Value Then
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Process_Instruments", "OUTPUTUNCERTAINTY" & j, j.ToString.GetType, "", 1)
                Else
                    Dim sfOUncert As New Value(CStr(dbReader("OUNCERT")), useAwayFromZeroRounding)
                    If sfOUncert.Resolution > 5 Then sfOUncert.Resolution = 5
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Process_Instruments", "OUTPUTUNCERTAINTY" & j, j.ToString.GetType, CStr(sfOUncert.Reading), 1)
                End If
                staticRegPointsList.Add(recObj)

                'Expanded Uncertainty
                If dbReader("EXPANDEDUNCERTAINTY") Is DBNull.Value Then
                    recObj = New RecordObj( _
                     "Calibration.Calibration_Points_in_Rows.Process_Instruments", "EXPANDEDUNCERTAINTY" & j, j.ToString.GetType, "", 1)
                Else
                    Dim sfExpandedUnrt As New Value(CStr(dbReader("EXPANDEDUNCERTAINTY")), useAwayFromZeroRounding)
                    If sfExpandedUnrt.Resolution > 5 Then sfExpandedUnrt.Resolution = 5
                    recObj = New RecordObj( _
                         "Calibration.Calibration_Points_in_Rows.Process_Instruments", "EXPANDEDUNCERTAINTY" & j, j.ToString.GetType, CStr(sfExpandedUnrt.Reading), 1)
                End If
                staticRegPointsList.Add(recObj)

                'Absolute Error
                If dbReader("ABSOLUTEERROR") Is DBNull.Value Then
                    If (Not dbReader("INPUTREADINGSTATUSCODE") Is DBNull.Value) Or (Not dbReader("OUTPUTREADINGSTATUSCODE") Is DBNull.Value) Then
                        recObj = New RecordObj( _
                         "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ABSOLUTEERROR" & j, j.ToString.GetType, GetReadingStatus(ReadingStatuses.ValueNotAvailable), 1)
                    Else
                        recObj = New RecordObj( _
                         "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ABSOLUTEERROR" & j, j.ToString.GetType, "", 1)
                    End If

                Else
                    recObj = New RecordObj( _
                     "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ABSOLUTEERROR" & j, j.ToString.GetType, Value.FormatByResolution(CDbl(dbReader("ABSOLUTEERROR")), errValueResolution, useAwayFromZeroRounding), 1)
                End If
                staticRegPointsList.Add(recObj)

                'Point Passed
                If dbReader("POINTPASSED") Is DBNull.Value Then
                    ' POINTPASSED is the one Boolean-typed field. Its type comes from selected,
                    ' which stays False and only supplies that type. The value is the column
                    ' converted with CBool, or blank when null.
                    recObj = New RecordObj( _
                     "Calibration.Calibration_Points_in_Rows.Process_Instruments", "POINTPASSED" & j, selected.GetType, "", 1)
                Else
                    recObj = New RecordObj( _
                     "Calibration.Calibration_Points_in_Rows.Process_Instruments", "POINTPASSED" & j, selected.GetType, CBool(dbReader("POINTPASSED")), 1)
                End If
                staticRegPointsList.Add(recObj)

                'Error Limit
                If dbReader("ERRORLIMIT") Is DBNull.Value Then
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERRORLIMIT" & j, j.ToString.GetType, "", 1)
                Else
                    ' The limit uses the same error resolution as ERROR and ABSOLUTEERROR, so all
                    ' three print at the same precision.
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERRORLIMIT" & j, j.ToString.GetType, Value.FormatByResolution(CDbl(dbReader("ERRORLIMIT")), _
                                            errValueResolution, useAwayFromZeroRounding), 1)
                End If
                staticRegPointsList.Add(recObj)

                'Error Significance
                If dbReader("ERRORSIGNIFICANCE") Is DBNull.Value Then
                    If (Not dbReader("INPUTREADINGSTATUSCODE") Is DBNull.Value) Or (Not dbReader("OUTPUTREADINGSTATUSCODE") Is DBNull.Value) Then
                        recObj = New RecordObj( _
                          "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERRORSIGNIFICANCE" & j, j.ToString.GetType, GetReadingStatus(ReadingStatuses.ValueNotAvailable), 1)
                    Else
                        recObj = New RecordObj( _
                         "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERRORSIGNIFICANCE" & j, j.ToString.GetType, "", 1)
                    End If
                Else
                    ' Significance is always formatted with a fixed resolution of 1, regardless of
                    ' the row's resolution columns.
                    recObj = New RecordObj( _
                     "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERRORSIGNIFICANCE" & j, j.ToString.GetType, Value.FormatByResolution(CDbl(dbReader("ERRORSIGNIFICANCE")), 1, useAwayFromZeroRounding), 1)
                End If

                staticRegPointsList.Add(recObj)
            Else
                ' The placeholder fields keep the same names, types and order as a filled slot,
                ' but carry no status lookup.
                recObj = New RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Process_Instruments", "INPUT" & j, j.ToString.GetType, "", 1)
                staticRegPointsList.Add(recObj)

                recObj = New RecordObj( _
                  "Calibration.Calibration_Points_in_Rows.Process_Instruments", "OUTPUT" & j, j.ToString.GetType, "", 1)
                staticRegPointsList.Add(recObj)

                recObj = New RecordObj( _
                  "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERROR" & j, j.ToString.GetType, "", 1)
                staticRegPointsList.Add(recObj)

                recObj = New RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Process_Instruments", "INPUTUNCERTAINTY" & j, j.ToString.GetType, "", 1)
                staticRegPointsList.Add(recObj)

                recObj = New RecordObj( _
                 "Calibration.Calibration_Points_in_Rows.Process_Instruments", "OUTPUTUNCERTAINTY" & j, j.ToString.GetType, "", 1)
                staticRegPointsList.Add(recObj)

                recObj = New RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Process_Instruments", "EXPANDEDUNCERTAINTY" & j, j.ToString.GetType, "", 1)
                staticRegPointsList.Add(recObj)

                recObj = New RecordObj( _
                 "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ABSOLUTEERROR" & j, j.ToString.GetType, "", 1)
                staticRegPointsList.Add(recObj)

                recObj = New RecordObj( _
                      "Calibration.Calibration_Points_in_Rows.Process_Instruments", "POINTPASSED" & j, selected.GetType, "", 1)
                staticRegPointsList.Add(recObj)

                recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERRORLIMIT" & j, j.ToString.GetType, "", 1)
                staticRegPointsList.Add(recObj)

                recObj = New RecordObj( _
                     "Calibration.Calibration_Points_in_Rows.Process_Instruments", "ERRORSIGNIFICANCE" & j, j.ToString.GetType, "", 1)
                staticRegPointsList.Add(recObj)
            End If
        Next
        ' Closing here ends the reader even when it still held rows beyond the fifty slots.
        dbReader.Close()
        Return staticRegPointsList
    End Function

    ''' <summary>
    ''' This method is a short hand method for a longer call to get an instrument reading status
    ''' </summary>
    ''' <param name="statusCode"></param>
    ''' <returns>a string stored in the DB</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetReadingStatus(ByVal statusCode As ReadingStatuses) As String
        ' Indexes _readingStatusText by the enum value. In this file it receives either a status
        ' code cast from the database or ReadingStatuses.ValueNotAvailable.
        Return _readingStatusText(statusCode)
    End Function

#End Region

End Class
