' Builds the flat list of report records for the calibration points of one result. The records are
' for a process instrument, weighing instrument, switch or checklist certificate, chosen by the
' component's _bScale, _bSwitch and _bCheckList flags; when none is set, the process-instrument
' layout is used. Control runs in five stages. First the input and output nominal series are
' loaded. Next come the per-point reference equipment lists, then the set of column names to leave
' out, and then the measured result rows. Finally each row is flattened into RecordObj entries. A
' row counter c ties the result rows to the per-point lists, so row c is paired with entry c of
' every series and list.
Option Strict Off
Option Explicit On

Imports ValleRo.RenleRo
Imports ValleRo.BxData
Imports ValleRo.Constants
Imports BrideLia.ReportServices
Imports BrideLia.Update_Data
Imports ValleRo.Baseline
Imports ValtaRa
Imports ValtaRa.Constants
Imports ValtaRa.Extensions
Imports FensaVik
Imports WelmeRex
Imports WelmeRex.ReportHelper

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices


    ''' <summary> Reads certificates results.
    ''' </summary>
    ''' <param name="dataConnection">Connection.
    ''' </param>
    ''' <param name="resObj">     Results object.
    ''' </param>
    Public Function GetCertificateResults(
    ByVal dataConnection As ValleRo.IDataConnection, ByVal resObj As Result) _
    As RecordObj() _
    Implements ValleRo.IReportServices.GetCertificateResults


        '                       empty(Nil)                      |
        '                     /         \                       |
        '                  Pr           Sw                      |
        '                 / \          / \                      |
        '               SC   IC     SC   IC                    |
        '==============================================================================================
        '                AE            AE                      | Asset events
        '                |             |                       |
        '               SC            SC                      | Oper series
        '              /  \          /  \                     |
        '             C1   C2       C1   C2                    | Calibrators
        '              |    |        |    |                    |
        '             CO1  CO2       C3   C4                   | Cal on
        '              |\   |\       |     |\                 |
        '             TI1  TI2 TI3   TI4  TI5 TI6              | Cal In
        '                 /  / \      / \
        '                TP1, TP2....TP10                       | Test pts
        '
        Dim RecObjs As New ArrayList
        ' One reader variable serves every query in this method. It is reassigned before each
        ' execution, so any code that moves a query has to make sure the previous reader is closed
        ' or no longer needed first.
        Dim dr As IDataReader = Nothing

        'get nominals prs/sw
        Dim tblnomremark As ArrayList = Nothing
        ' These hold scale reference data. The stage-two Try replaces them with the thirteen lists
        ' that GetScaleWeightsForCertificates returns, at positions 0 to 12. Until then each one
        ' is an empty ArrayList. Reading entry c of an empty list throws, and the row loop turns
        ' that into an empty string.
        Dim tblweightsets As New ArrayList

        Dim tblweights As New ArrayList
        Dim tblweightscaldate As New ArrayList
        Dim tblweightsduedate As New ArrayList
        Dim tblweightstracedoc As New ArrayList
        Dim tblweightscallaboratory As New ArrayList
        Dim tblweightsmanufacturer As New ArrayList
        Dim tblweightsdoucmentlinkxml As New ArrayList
        Dim tblweightsetscaldate As New ArrayList
        Dim tblweightsetsduedate As New ArrayList
        Dim tblweightsetstracedoc As New ArrayList
        Dim tblweightsetsmanufacturer As New ArrayList
        Dim tblweightsetsdoucmentlinkxml As New ArrayList
        ' These "set" lists for the switch layout are filled from the first
        ' GetSwitchReferencesForCertificates call, the one with True. Positions 0 to 17 hold the
        ' calibrator fields, 18 to 35 the module fields, 36 the module uncertainty, 37 the
        ' calibrators and 38 the modules. The row loop emits them in a fixed order that is
        ' separate from these index positions.
        Dim tblsetcal_calibrators As New ArrayList
        Dim tblsetcal_model As New ArrayList
        Dim tblsetcal_serno As New ArrayList
        Dim tblsetcal_isnewest As New ArrayList
        Dim tblsetcal_isactive As New ArrayList
        Dim tblsetcal_removed As New ArrayList
        Dim tblsetcal_assetnumber As New ArrayList
        Dim tblsetcal_purchdate As New ArrayList
        Dim tblsetcal_coverfact As New ArrayList
        Dim tblsetcal_caldate As New ArrayList
        Dim tblsetcal_duedate As New ArrayList
        Dim tblsetcal_tracedoc As New ArrayList
        Dim tblsetcal_manufacturer As New ArrayList
        Dim tblsetcal_intervall As New ArrayList
        Dim tblsetcal_intervallunit As New ArrayList
        Dim tblsetcal_intervallunitcode As New ArrayList
        Dim tblsetcal_calibhier As New ArrayList
        Dim tblsetcal_note As New ArrayList
        Dim tblsetcal_documentlinkxml As New ArrayList
        Dim tblsetmod_modules As New ArrayList
        Dim tblsetmod_model As New ArrayList
        Dim tblsetmod_serno As New ArrayList
        Dim tblsetmod_isnewest As New ArrayList
        Dim tblsetmod_isactive As New ArrayList
        Dim tblsetmod_removed As New ArrayList
        Dim tblsetmod_assetnumber As New ArrayList
        Dim tblsetmod_purchdate As New ArrayList
        Dim tblsetmod_caldate As New ArrayList
        Dim tblsetmod_duedate As New ArrayList
        Dim tblsetmod_tracedoc As New ArrayList
        Dim tblsetmod_callaboratory As New ArrayList
        Dim tblsetmod_connectionstring As New ArrayList
        Dim tblsetmod_manufacturer As New ArrayList
        Dim tblsetmod_intervall As New ArrayList
        Dim tblsetmod_intervallunit As New ArrayList
        Dim tblsetmod_intervallunitcode As New ArrayList
        Dim tblsetmod_note As New ArrayList
        Dim tblsetmod_documentlinkxml As New ArrayList
        Dim tblsetcal_moduleuncertainty As New ArrayList
        ' These "reset" lists mirror the set lists one for one. They are filled from the second
        ' GetSwitchReferencesForCertificates call, the one with False, using the same index
        ' layout. A change to the position of a field in that layout has to be made in both
        ' groups.
        Dim tblresetcal_calibrators As New ArrayList
        Dim tblresetcal_model As New ArrayList
        Dim tblresetcal_serno As New ArrayList
        Dim tblresetcal_isnewest As New ArrayList
        Dim tblresetcal_isactive As New ArrayList
        Dim tblresetcal_removed As New ArrayList
        Dim tblresetcal_assetnumber As New ArrayList
        Dim tblresetcal_purchdate As New ArrayList
        Dim tblresetcal_coverfact As New ArrayList
        Dim tblresetcal_caldate As New ArrayList
        Dim tblresetcal_duedate As New ArrayList
        Dim tblresetcal_tracedoc As New ArrayList
        Dim tblresetcal_manufacturer As New ArrayList
        Dim tblresetcal_intervall As New ArrayList
        Dim tblresetcal_intervallunit As New ArrayList
        Dim tblresetcal_intervallunitcode As New ArrayList
        Dim tblresetcal_calibhier As New ArrayList
        Dim tblresetcal_note As New ArrayList
        Dim tblresetcal_documentlinkxml As New ArrayList
        Dim tblresetmod_modules As New ArrayList
        Dim tblresetmod_model As New ArrayList
        Dim tblresetmod_serno As New ArrayList
        Dim tblresetmod_isnewest As New ArrayList
        Dim tblresetmod_isactive As New ArrayList
        Dim tblresetmod_removed As New ArrayList
        Dim tblresetmod_assetnumber As New ArrayList
        Dim tblresetmod_purchdate As New ArrayList
        Dim tblresetmod_caldate As New ArrayList
        Dim tblresetmod_duedate As New ArrayList
        Dim tblresetmod_tracedoc As New ArrayList
        Dim tblresetmod_callaboratory As New ArrayList
        Dim tblresetmod_connectionstring As New ArrayList
        Dim tblresetmod_manufacturer As New ArrayList
        Dim tblresetmod_intervall As New ArrayList
        Dim tblresetmod_intervallunit As New ArrayList
        Dim tblresetmod_intervallunitcode As New ArrayList
        Dim tblresetmod_note As New ArrayList
        Dim tblresetmod_documentlinkxml As New ArrayList
        Dim tblresetmodule_uncertainty As New ArrayList

        'get nominals includes calon, IC or MU    regular
        Dim tblicalmodel As New ArrayList
        ' These input-side calibrator lists for the regular layout come from
        ' GetRegularReferencesForCertificates called with True, at positions 0 to 17 plus 37. They
        ' are written out as the ICAL_ fields, and only for non-average results.
        Dim tblicalserno As New ArrayList
        Dim tblicalisnewest As New ArrayList
        Dim tblicalisactive As New ArrayList
        Dim tblicalremoved As New ArrayList
        Dim tblicalassetnumber As New ArrayList
        Dim tblicalpurchdate As New ArrayList
        Dim tblicalcoverfact As New ArrayList
        Dim tblicalcaldate As New ArrayList
        Dim tblicalduedate As New ArrayList
        Dim tblicaltracedoc As New ArrayList
        Dim tblicalmanufacturer As New ArrayList
        Dim tblicalinterval As New ArrayList
        Dim tblicalintervalunit As New ArrayList
        Dim tblicalintervalunitcode As New ArrayList
        Dim tblicalcalibhier As New ArrayList
        Dim tblicalnote As New ArrayList
        Dim tblicaldocumentlinkxml As New ArrayList
        Dim tblical_calibrators As New ArrayList

        'get nominals includes calon, IM or MU    regular
        Dim tblimodmodel As New ArrayList
        ' These input-side module lists come from the same True call, at positions 18 to 36 plus
        ' 38. They are written out as the IMOD_ fields and IMODULEUNCERTAINTY.
        Dim tblimodserno As New ArrayList
        Dim tblimodisnewest As New ArrayList
        Dim tblimodisactive As New ArrayList
        Dim tblimodremoved As New ArrayList
        Dim tblimodassetnumber As New ArrayList
        Dim tblimodpurchdate As New ArrayList
        Dim tblimodcaldate As New ArrayList
        Dim tblimodduedate As New ArrayList
        Dim tblimodtracedoc As New ArrayList
        Dim tblimodcallaboratory As New ArrayList
        Dim tblimodconnectionstring As New ArrayList
        Dim tblimodmanufacturer As New ArrayList
        Dim tblimodinterval As New ArrayList
        Dim tblimodintervalunit As New ArrayList
        Dim tblimodintervalunitcode As New ArrayList
        Dim tblimodnote As New ArrayList
        Dim tblimoddocumentlinkxml As New ArrayList
        Dim tblimodmodules As New ArrayList
        Dim tblimoduncertainty As New ArrayList

        'get nominals includes calon, OM or OC    regular
        Dim tblomodmodel As New ArrayList
        ' These output-side module lists come from GetRegularReferencesForCertificates called with
        ' False, at positions 18 to 36 plus 38. They are written out as the OMOD_ fields and
        ' OMODULEUNCERTAINTY.
        Dim tblomodserno As New ArrayList
        Dim tblomodisnewest As New ArrayList
        Dim tblomodisactive As New ArrayList
        Dim tblomodremoved As New ArrayList
        Dim tblomodassetnumber As New ArrayList
        Dim tblomodpurchdate As New ArrayList
        Dim tblomodcaldate As New ArrayList
        Dim tblomodduedate As New ArrayList
        Dim tblomodtracedoc As New ArrayList
        Dim tblomodcallaboratory As New ArrayList
        Dim tblomodconnectionstring As New ArrayList
        Dim tblomodmanufacturer As New ArrayList
        Dim tblomodintervall As New ArrayList
        Dim tblomodintervallunit As New ArrayList
        Dim tblomodintervallunitcode As New ArrayList
        Dim tblomodnote As New ArrayList
        Dim tblomoddocumentlinkxml As New ArrayList
        Dim tblomodmodules As New ArrayList
        Dim tblomoduncertainty As New ArrayList
        Dim tblocal_calibrators As New ArrayList

        'get nominals includes calon, OM or OC    regular
        Dim tblocalmodel As New ArrayList
        ' These output-side calibrator lists come from the False call, at positions 0 to 17, with
        ' tblocal_calibrators taken from position 37. They are written out as the OCAL_ fields.
        Dim tblocalserno As New ArrayList
        Dim tblocalisnewest As New ArrayList
        Dim tblocalisactive As New ArrayList
        Dim tblocalremoved As New ArrayList
        Dim tblocalassetnumber As New ArrayList
        Dim tblocalpurchdate As New ArrayList
        Dim tblocalcoverfact As New ArrayList
        Dim tblocalcaldate As New ArrayList
        Dim tblocalduedate As New ArrayList
        Dim tblocaltracedoc As New ArrayList
        Dim tblocalmanufacturer As New ArrayList
        Dim tblocalinterval As New ArrayList
        Dim tblocalintervalunit As New ArrayList
        Dim tblocalintervalunitcode As New ArrayList
        Dim tblocalcalibhier As New ArrayList
        Dim tblocalnote As New ArrayList
        Dim tblocaldocumentlinkxml As New ArrayList

        'vars
        Dim columncount As Integer
        ' The slope is read only on the path without user-defined transfer-function points. It is
        ' then passed to both GetNominalResultPoints calls on that path, and is left unused
        ' elsewhere.
        Dim slope As Double
        ' This is the output-side nominal series. It is written out as OUTPUTNOMINALPOINT for
        ' process and scale rows, indexed by row number. It is never assigned in the switch or
        ' checklist modes, so it stays Nothing there.
        Dim SwOpSeries As ArrayList
        ' This is the input-side nominal series, written out as INPUTNOMINALPOINT. On the
        ' user-defined path it holds either the stored input nominals or values computed from the
        ' stored output nominals, depending on the OUTPUTPOINTS flag.
        Dim regularOpSeries As ArrayList
        ' This holds the column names that are dropped from the result rows. It is replaced by the
        ' list that ReadExcludeVars returns, and it is checked for every column of every row in
        ' both passes of the row loop.
        Dim ex_Vars As New ArrayList
        Dim ro As RecordObj

        ' This is stage one, loading the nominal series. Its Catch is empty, so any failure here
        ' leaves regularOpSeries, SwOpSeries and tblnomremark as they were, possibly Nothing. The
        ' row loop still runs, and the per-field Catch blocks emit empty strings for those fields.
        Try

            ' The test is true for the process-instrument mode and also for the scale mode,
            ' because _bScale is not tested. Scale rows therefore get their INPUT and OUTPUT
            ' nominal points from the same queries. On Booleans, And evaluates both operands and
            ' combines them logically.
            If (Not _bSwitch And Not _bCheckList) Then 'process instrument
                ' With user-defined transfer-function points, only one side's nominals are stored.
                ' The other side is derived through the user-defined transfer function built
                ' below, instead of through a slope.
                If _bUserDefinedTrFuncPoints Then 'userded transfer function points
                    Try
                        'get the nominals
                        cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                        ' The nominal-points command is keyed by the result's repeat code plus an
                        ' entity role. This first run asks for the Output role only to read the
                        ' OUTPUTPOINTS flag, not the points themselves.
                        DirectCast(cmdSelResHisNominalPoints.Parameters.Item("CODE"), IDataParameter).Value = resObj.RepeatCode
                        DirectCast(cmdSelResHisNominalPoints.Parameters.Item("ENTITYROLECODE"), IDataParameter).Value = ValtaRa.Constants.EntityRoles.Output
                        ' SingleResult asks the provider for only the first result set. The flag
                        ' is taken from that set alone.
                        dr = cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
                        Dim bReadInputPoints As Boolean
                        Dim NominalPointsOfTF As ArrayList
                        ' Only the first row's OUTPUTPOINTS value is used. If the query returns no
                        ' rows, or the value is DBNull, bReadInputPoints keeps its default of
                        ' False and the code takes the input-points path.
                        If dr.Read Then
                            If Not IsDBNull(dr.Item("OUTPUTPOINTS")) Then
                                bReadInputPoints = CBool(dr.Item("OUTPUTPOINTS"))
                            End If
                            ' The remaining rows are read and discarded so that the reader is
                            ' consumed before it is closed. Their OUTPUTPOINTS values are ignored,
                            ' even if they differ from the first row.
                            Do While dr.Read
                            Loop
                        End If
                        ' The reader has to be closed here because dr is about to be reassigned to
                        ' a new reader on the same connection.
                        If Not dr.IsClosed Then dr.Close()
                        'get the nominals or input points
                        NominalPointsOfTF = New ArrayList
                        ' When the flag is False, the stored nominals are input points, fetched
                        ' with the Input role, and output values are computed from them later.
                        ' When it is True, the stored nominals are output points, fetched with the
                        ' Output role, and input values are computed.
                        If Not bReadInputPoints Then
                            cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                            DirectCast(cmdSelResHisNominalPoints.Parameters.Item("CODE"), IDataParameter).Value = resObj.RepeatCode
                            DirectCast(cmdSelResHisNominalPoints.Parameters.Item("ENTITYROLECODE"), IDataParameter).Value = ValtaRa.Constants.EntityRoles.Input
                            dr = cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
                            ' The second argument is True for every Input-role query in this
                            ' method and False for every Output-role one. The slope argument is
                            ' Nothing on this path, because the transfer function replaces the
                            ' slope. tblnomremark is passed as it stands, and the NOMINALREMARK
                            ' field reads from it later.
                            NominalPointsOfTF = GetNominalResultPoints(dr, True, Nothing, tblnomremark)
                            If Not dr.IsClosed Then dr.Close()
                        Else
                            cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                            DirectCast(cmdSelResHisNominalPoints.Parameters.Item("CODE"), IDataParameter).Value = resObj.RepeatCode
                            DirectCast(cmdSelResHisNominalPoints.Parameters.Item("ENTITYROLECODE"), IDataParameter).Value = ValtaRa.Constants.EntityRoles.Output
                            dr = cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
                            ' This is the output-role counterpart. It produces the output nominals
                            ' that the G computation below maps back onto the input side.
                            NominalPointsOfTF = GetNominalResultPoints(dr, False, Nothing, tblnomremark)
                            If Not dr.IsClosed Then dr.Close()
                        End If

                        'get the user defined points
                        cmdSelResHisUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
                        'CODE
                        cmdSelResHisUserDefinedTrFuncPoints.Parameters.Item("CODE").Value = resObj.RepeatCode
                        'execute command
                        dr = cmdSelResHisUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult)
                        ' Value.UseAwayFromZeroRounding is the default rounding mode. It is used
                        ' when the transfer-function table returns no rows or a DBNull
                        ' ROUNDAWAYFROMZERO.
                        Dim roundAwayFromZero As Boolean = Value.UseAwayFromZeroRounding
                        ' The interpolation mode stays Undefined unless the first
                        ' transfer-function row supplies one. It is assigned to trfFunc whether or
                        ' not it was read.
                        Dim intMode As InterpolationModes = InterpolationModes.Undefined

                        'render the reading values into instance
                        Dim TfPoints As ArrayList
                        ' Rounding and interpolation settings are taken from the first row only.
                        ' The Do ... Loop While below then handles that same first row as a point,
                        ' so no row is skipped.
                        If dr.Read Then
                            If Not IsDBNull(dr.Item("ROUNDAWAYFROMZERO")) Then
                                roundAwayFromZero = CBool(dr.Item("ROUNDAWAYFROMZERO"))
                            End If
                            If Not IsDBNull(dr.Item("INTERPOLATIONMODE")) Then
                                ' Assigning a CInt result straight to an InterpolationModes
                                ' variable compiles only because Option Strict is Off at the top
                                ' of the file.
                                intMode = CInt(dr.Item("INTERPOLATIONMODE"))
                            End If
                            ' TfPoints is created only when at least one row exists. With no rows
                            ' it stays Nothing, and Nothing is what gets assigned to
                            ' TransferFunctionPoints.
                            TfPoints = New ArrayList
                            Do
                                ' A row becomes a transfer-function point only when all four of
                                ' its value and resolution columns are non-null. For example, a
                                ' row with a null OUTPUTRESOLUTION is skipped silently and the
                                ' rest are kept.
                                If Not IsDBNull(dr.Item("INPUTVALUE")) AndAlso _
                                   Not IsDBNull(dr.Item("INPUTRESOLUTION")) AndAlso _
                                   Not IsDBNull(dr.Item("OUTPUTVALUE")) AndAlso _
                                   Not IsDBNull(dr.Item("OUTPUTRESOLUTION")) Then
                                    Dim val As Value
                                    ' The input value carries the row's resolution and the
                                    ' rounding mode read from the first row. The same local val is
                                    ' reused for the output side once it has been stored in
                                    ' InputVar.
                                    val = New Value(CDbl(dr.Item("INPUTVALUE")), roundAwayFromZero)
                                    ' The resolution is stored as an integer. CInt raises an
                                    ' exception for a value it cannot convert, and that exception
                                    ' is caught by the inner Catch below.
                                    val.Resolution = CInt(dr.Item("INPUTRESOLUTION"))
                                    Dim trPointX As ResultPointXmtr
                                    trPointX = New ResultPointXmtr
                                    trPointX.InputVar = New ValtaRa.Variable
                                    trPointX.InputVar.Value = val
                                    trPointX.InputVar.RoundAwayFromZero = roundAwayFromZero

                                    val = New Value(CDbl(dr.Item("OUTPUTVALUE")), roundAwayFromZero)
                                    val.Resolution = CInt(dr.Item("OUTPUTRESOLUTION"))
                                    trPointX.OutputVar = New ValtaRa.Variable
                                    trPointX.OutputVar.Value = val
                                    trPointX.OutputVar.RoundAwayFromZero = roundAwayFromZero

                                    ' Points are added in reader order. TfPoints therefore follows
                                    ' the order of the query's result set, with any rows
                                    ' containing nulls left out.
                                    TfPoints.Add(trPointX)
                                End If
                            Loop While dr.Read
                        End If
                        ' The reader is closed before GetRangesByRepeatCode runs. That call is
                        ' given the same connection and may run its own queries on it.
                        If Not dr.IsClosed Then dr.Close()

                        'set the csharp object with value just read from database
                        Dim trfFunc As ValtaRa.TrUserDefinedCalPoints
                        ' The interpolation mode and the collected points are set on a fresh
                        ' TrUserDefinedCalPoints before the input and output ranges are attached.
                        trfFunc = New ValtaRa.TrUserDefinedCalPoints
                        trfFunc.InterpolationMode = intMode
                        trfFunc.TransferFunctionPoints = TfPoints
                        ' trfunction is a second reference to the same object as trfFunc, so the
                        ' ranges set through it apply to the object that carries the points.
                        Dim trfunction As ValtaRa.TrUserDefinedCalPoints = trfFunc

                        'some magic to get range decimals and round away from zero indicator
                        Dim InRange As ValtaRa.Range
                        Dim OutRange As ValtaRa.Range
                        InRange = New ValtaRa.Range
                        OutRange = New ValtaRa.Range
                        ' The returned Boolean replaces the rounding flag read from the
                        ' transfer-function rows. From here on, parsing and formatting of the
                        ' nominals use this value. The two new Range objects are handed in and
                        ' then set on the transfer function.
                        roundAwayFromZero = GetRangesByRepeatCode(resObj.RepeatCode, dataConnection.DbConnection, _
                                                                  InRange, OutRange)

                        'set in/out pts
                        trfunction.SetInputRange(InRange)
                        ' Both ranges are set before G or F is called on each nominal.
                        trfunction.SetOutputRange(OutRange)

                        'build up trfFunc
                        If bReadInputPoints Then
                            ' This path runs when the stored nominals are output points. An input
                            ' value is derived for each one, and the derived inputs become
                            ' regularOpSeries.
                            Dim inputs As ArrayList
                            inputs = New ArrayList
                            For Each s As String In NominalPointsOfTF
                                ' Each nominal string is parsed into a Value and converted to
                                ' Double, and that Double goes through trfunction.G. The result is
                                ' wrapped in a new Value that takes the parsed nominal's
                                ' resolution and the current rounding flag, then stored as a
                                ' string. The derived point keeps the same resolution as its
                                ' source. Any entry that is not a String raises an
                                ' InvalidCastException in For Each, which ends the whole block
                                ' through the Catch.
                                inputs.Add(New ValtaRa.Value(trfunction.G(CDbl(New ValtaRa.Value(s, roundAwayFromZero))), New ValtaRa.Value(s, roundAwayFromZero).Resolution, roundAwayFromZero).ToString)
                            Next
                            ' The input side gets the derived values and the output side keeps the
                            ' stored nominals. Both lists have one entry per nominal, in the same
                            ' order.
                            regularOpSeries = inputs
                            SwOpSeries = NominalPointsOfTF
                        Else
                            ' This is the mirror case. The stored nominals are input points, and
                            ' an output value is derived for each one.
                            Dim outputs As ArrayList
                            outputs = New ArrayList
                            For Each s As String In NominalPointsOfTF
                                ' The steps are the same as in the G branch, except that
                                ' trfunction.F is applied. The output keeps the input nominal's
                                ' resolution and the current rounding flag.
                                outputs.Add(New ValtaRa.Value(trfunction.F(CDbl(New ValtaRa.Value(s, roundAwayFromZero))), New ValtaRa.Value(s, roundAwayFromZero).Resolution, roundAwayFromZero).ToString)
                            Next
                            ' The stored input nominals stay on the input side and the derived
                            ' outputs fill the output side, again one entry per nominal in the
                            ' same order.
                            regularOpSeries = NominalPointsOfTF
                            SwOpSeries = outputs
                        End If

                    Catch ex As Exception
                        ' The inner handler closes the open reader so that the later queries can
                        ' use the connection. An exception raised inside this handler goes on to
                        ' the outer Catch, which swallows it.
                        If Not dr.IsClosed Then dr.Close()
                    End Try
                Else
                    ' Without user-defined points, a slope for the repeat code is fetched and
                    ' handed to both GetNominalResultPoints calls below.
                    slope = GetResHisSlope(dataConnection, resObj.RepeatCode)

                    'get nominals prs  regular
                    cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    ' This Input-role query gives the input nominals together with the only remark
                    ' list used in this method. The Output-role call below passes Nothing for the
                    ' remarks.
                    DirectCast(cmdSelResHisNominalPoints.Parameters.Item("CODE"), IDataParameter).Value = resObj.RepeatCode
                    DirectCast(cmdSelResHisNominalPoints.Parameters.Item("ENTITYROLECODE"), IDataParameter).Value = ValtaRa.Constants.EntityRoles.Input
                    ' This reader stays open while GetNominalResultPoints consumes it. It is
                    ' replaced by the Output-role reader a few lines further on.
                    dr = cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)

                    'get the nominal points
                    regularOpSeries = GetNominalResultPoints(dr, True, slope, tblnomremark)
                    'sweep point regular
                    cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    ' The same command object is reused with only ENTITYROLECODE changed, from
                    ' Input to Output, so the two series come from the same query under different
                    ' roles.
                    DirectCast(cmdSelResHisNominalPoints.Parameters.Item("CODE"), IDataParameter).Value = resObj.RepeatCode
                    DirectCast(cmdSelResHisNominalPoints.Parameters.Item("ENTITYROLECODE"), IDataParameter).Value = ValtaRa.Constants.EntityRoles.Output
                    ' The output nominals become SwOpSeries. The row loop writes them out as
                    ' OUTPUTNOMINALPOINT at the same row index as the input nominals.
                    dr = cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
                    'get the nominal points
                    SwOpSeries = GetNominalResultPoints(dr, False, slope, Nothing)
                End If
            End If


        Catch ex2 As Exception
        End Try

        ' This is stage two, the per-point reference lists. Its Catch is also empty. If a list is
        ' shorter than expected or an element is not an ArrayList, the assignments made before the
        ' failure stand and the rest keep their empty initial lists.
        Try
            ' This is the scale mode. Its reference data comes back as one ArrayList of
            ' ArrayLists. Each position is cast back into the variable whose field the row loop
            ' later writes.
            If _bScale Then
                'get nominals Pr
                Dim list As ArrayList = GetScaleWeightsForCertificates(resObj.RepeatCode, dataConnection)
                ' The positions 0 to 12 must match the order in which
                ' GetScaleWeightsForCertificates builds its list. A shift there would put values
                ' under the wrong WEIGHTS… field names without any error.
                tblweightsets = DirectCast(list(0), ArrayList)
                tblweights = DirectCast(list(1), ArrayList)
                tblweightscaldate = DirectCast(list(2), ArrayList)
                tblweightsduedate = DirectCast(list(3), ArrayList)
                tblweightstracedoc = DirectCast(list(4), ArrayList)
                tblweightscallaboratory = DirectCast(list(5), ArrayList)
                tblweightsmanufacturer = DirectCast(list(6), ArrayList)
                tblweightsdoucmentlinkxml = DirectCast(list(7), ArrayList)
                tblweightsetscaldate = DirectCast(list(8), ArrayList)
                tblweightsetsduedate = DirectCast(list(9), ArrayList)
                tblweightsetstracedoc = DirectCast(list(10), ArrayList)
                tblweightsetsmanufacturer = DirectCast(list(11), ArrayList)
                ' Position 12 is the last one read. Any extra entries in the returned list are
                ' ignored.
                tblweightsetsdoucmentlinkxml = DirectCast(list(12), ArrayList)
            ElseIf _bSwitch Then
                'set_curr 
                Dim list As ArrayList = GetSwitchReferencesForCertificates(resObj.RepeatCode, True, dataConnection)
                ' This is the switch mode. The calibrator list is read from position 37 first, and
                ' the calibrator fields then come from positions 0 to 17. Reading them out of
                ' order is harmless because each element is addressed by its index.
                tblsetcal_calibrators = DirectCast(list(37), ArrayList)
                tblsetcal_model = DirectCast(list(0), ArrayList)
                tblsetcal_serno = DirectCast(list(1), ArrayList)
                tblsetcal_isnewest = DirectCast(list(2), ArrayList)
                tblsetcal_isactive = DirectCast(list(3), ArrayList)
                tblsetcal_removed = DirectCast(list(4), ArrayList)
                tblsetcal_assetnumber = DirectCast(list(5), ArrayList)
                tblsetcal_purchdate = DirectCast(list(6), ArrayList)
                tblsetcal_coverfact = DirectCast(list(7), ArrayList)
                tblsetcal_caldate = DirectCast(list(8), ArrayList)
                tblsetcal_duedate = DirectCast(list(9), ArrayList)
                tblsetcal_tracedoc = DirectCast(list(10), ArrayList)
                tblsetcal_manufacturer = DirectCast(list(11), ArrayList)
                tblsetcal_intervall = DirectCast(list(12), ArrayList)
                tblsetcal_intervallunit = DirectCast(list(13), ArrayList)
                tblsetcal_intervallunitcode = DirectCast(list(14), ArrayList)
                tblsetcal_calibhier = DirectCast(list(15), ArrayList)
                tblsetcal_note = DirectCast(list(16), ArrayList)
                tblsetcal_documentlinkxml = DirectCast(list(17), ArrayList)
                ' Position 38 holds the module list and is stored with the set-side data before
                ' the module fields at positions 18 to 36 are read.
                tblsetmod_modules = DirectCast(list(38), ArrayList) 'i cannot remember, why i  saved it in another

                'set_mod
                tblsetmod_model = DirectCast(list(18), ArrayList)
                tblsetmod_serno = DirectCast(list(19), ArrayList)
                tblsetmod_isnewest = DirectCast(list(20), ArrayList)
                tblsetmod_isactive = DirectCast(list(21), ArrayList)
                tblsetmod_removed = DirectCast(list(22), ArrayList)
                tblsetmod_assetnumber = DirectCast(list(23), ArrayList)
                tblsetmod_purchdate = DirectCast(list(24), ArrayList)
                tblsetmod_caldate = DirectCast(list(25), ArrayList)
                tblsetmod_duedate = DirectCast(list(26), ArrayList)
                tblsetmod_tracedoc = DirectCast(list(27), ArrayList)
                tblsetmod_callaboratory = DirectCast(list(28), ArrayList)
                tblsetmod_connectionstring = DirectCast(list(29), ArrayList)
                tblsetmod_manufacturer = DirectCast(list(30), ArrayList)
                tblsetmod_intervall = DirectCast(list(31), ArrayList)
                tblsetmod_intervallunit = DirectCast(list(32), ArrayList)
                tblsetmod_intervallunitcode = DirectCast(list(33), ArrayList)
                tblsetmod_note = DirectCast(list(34), ArrayList)
                tblsetmod_documentlinkxml = DirectCast(list(35), ArrayList)
                ' Position 36, the module uncertainty, is written out as SETMODULEUNCERTAINTY. The
                ' variable name carries "setcal", but the value is a module field.
                tblsetcal_moduleuncertainty = DirectCast(list(36), ArrayList)

                'reset_curr
                list = GetSwitchReferencesForCertificates(resObj.RepeatCode, False, dataConnection)
                ' The second call, with False, fetches the reset side using exactly the same index
                ' layout as the set side above. It replaces list, so nothing from the first call
                ' is read after this line.
                tblresetcal_calibrators = DirectCast(list(37), ArrayList)
                tblresetcal_model = DirectCast(list(0), ArrayList)
                tblresetcal_serno = DirectCast(list(1), ArrayList)
                tblresetcal_isnewest = DirectCast(list(2), ArrayList)
                tblresetcal_isactive = DirectCast(list(3), ArrayList)
                tblresetcal_removed = DirectCast(list(4), ArrayList)
                tblresetcal_assetnumber = DirectCast(list(5), ArrayList)
                tblresetcal_purchdate = DirectCast(list(6), ArrayList)
                tblresetcal_coverfact = DirectCast(list(7), ArrayList)
                tblresetcal_caldate = DirectCast(list(8), ArrayList)
                tblresetcal_duedate = DirectCast(list(9), ArrayList)
                tblresetcal_tracedoc = DirectCast(list(10), ArrayList)
                tblresetcal_manufacturer = DirectCast(list(11), ArrayList)
                tblresetcal_intervall = DirectCast(list(12), ArrayList)
                tblresetcal_intervallunit = DirectCast(list(13), ArrayList)
                tblresetcal_intervallunitcode = DirectCast(list(14), ArrayList)
                tblresetcal_calibhier = DirectCast(list(15), ArrayList)
                tblresetcal_note = DirectCast(list(16), ArrayList)
                tblresetcal_documentlinkxml = DirectCast(list(17), ArrayList)
                ' As on the set side, position 38 supplies the modules for the reset side.
                tblresetmod_modules = DirectCast(list(38), ArrayList)


                'reset_mod
                tblresetmod_model = DirectCast(list(18), ArrayList)
                tblresetmod_serno = DirectCast(list(19), ArrayList)
                tblresetmod_isnewest = DirectCast(list(20), ArrayList)
                tblresetmod_isactive = DirectCast(list(21), ArrayList)
                tblresetmod_removed = DirectCast(list(22), ArrayList)
                tblresetmod_assetnumber = DirectCast(list(23), ArrayList)
                tblresetmod_purchdate = DirectCast(list(24), ArrayList)
                tblresetmod_caldate = DirectCast(list(25), ArrayList)
                tblresetmod_duedate = DirectCast(list(26), ArrayList)
                tblresetmod_tracedoc = DirectCast(list(27), ArrayList)
                tblresetmod_callaboratory = DirectCast(list(28), ArrayList)
                tblresetmod_connectionstring = DirectCast(list(29), ArrayList)
                tblresetmod_manufacturer = DirectCast(list(30), ArrayList)
                tblresetmod_intervall = DirectCast(list(31), ArrayList)
                tblresetmod_intervallunit = DirectCast(list(32), ArrayList)
                tblresetmod_intervallunitcode = DirectCast(list(33), ArrayList)
                tblresetmod_note = DirectCast(list(34), ArrayList)
                tblresetmod_documentlinkxml = DirectCast(list(35), ArrayList)
                ' Position 36 is written out as RESETMODULEUNCERTAINTY in the row loop.
                tblresetmodule_uncertainty = DirectCast(list(36), ArrayList)

            ElseIf _bCheckList Then
                'go
            Else
                'get nominals includes calon, IC or MU    regular
                Dim list As ArrayList = GetRegularReferencesForCertificates(resObj.RepeatCode, True, dataConnection)
                ' This is the process-instrument mode. It uses the same 39-position layout as the
                ' switch mode, but the True call supplies the input-side calibrators and modules,
                ' ICAL and IMOD.
                tblical_calibrators = DirectCast(list(37), ArrayList)
                tblicalmodel = DirectCast(list(0), ArrayList)
                tblicalserno = DirectCast(list(1), ArrayList)
                tblicalisnewest = DirectCast(list(2), ArrayList)
                tblicalisactive = DirectCast(list(3), ArrayList)
                tblicalremoved = DirectCast(list(4), ArrayList)
                tblicalassetnumber = DirectCast(list(5), ArrayList)
                tblicalpurchdate = DirectCast(list(6), ArrayList)
                tblicalcoverfact = DirectCast(list(7), ArrayList)
                tblicalcaldate = DirectCast(list(8), ArrayList)
                tblicalduedate = DirectCast(list(9), ArrayList)
                tblicaltracedoc = DirectCast(list(10), ArrayList)
                tblicalmanufacturer = DirectCast(list(11), ArrayList)
                tblicalinterval = DirectCast(list(12), ArrayList)
                tblicalintervalunit = DirectCast(list(13), ArrayList)
                tblicalintervalunitcode = DirectCast(list(14), ArrayList)
                tblicalcalibhier = DirectCast(list(15), ArrayList)
                tblicalnote = DirectCast(list(16), ArrayList)
                tblicaldocumentlinkxml = DirectCast(list(17), ArrayList)
                ' The input-side module list comes from position 38, like the module lists of the
                ' switch mode.
                tblimodmodules = DirectCast(list(38), ArrayList)


                'get nominals includes calon, IM or MU    regular
                tblimodmodel = DirectCast(list(18), ArrayList)
                tblimodserno = DirectCast(list(19), ArrayList)
                tblimodisnewest = DirectCast(list(20), ArrayList)
                tblimodisactive = DirectCast(list(21), ArrayList)
                tblimodremoved = DirectCast(list(22), ArrayList)
                tblimodassetnumber = DirectCast(list(23), ArrayList)
                tblimodpurchdate = DirectCast(list(24), ArrayList)
                tblimodcaldate = DirectCast(list(25), ArrayList)
                tblimodduedate = DirectCast(list(26), ArrayList)
                tblimodtracedoc = DirectCast(list(27), ArrayList)
                tblimodcallaboratory = DirectCast(list(28), ArrayList)
                tblimodconnectionstring = DirectCast(list(29), ArrayList)
                tblimodmanufacturer = DirectCast(list(30), ArrayList)
                tblimodinterval = DirectCast(list(31), ArrayList)
                tblimodintervalunit = DirectCast(list(32), ArrayList)
                tblimodintervalunitcode = DirectCast(list(33), ArrayList)
                tblimodnote = DirectCast(list(34), ArrayList)
                tblimoddocumentlinkxml = DirectCast(list(35), ArrayList)
                ' Position 36 supplies IMODULEUNCERTAINTY.
                tblimoduncertainty = DirectCast(list(36), ArrayList)

                'get nominals includes calon, oc or OM    regular
                list = GetRegularReferencesForCertificates(resObj.RepeatCode, False, dataConnection)
                ' The call with False supplies the output side, OCAL and OMOD, using the same
                ' positions.
                tblocal_calibrators = DirectCast(list(37), ArrayList)
                tblocalmodel = DirectCast(list(0), ArrayList)
                tblocalserno = DirectCast(list(1), ArrayList)
                tblocalisnewest = DirectCast(list(2), ArrayList)
                tblocalisactive = DirectCast(list(3), ArrayList)
                tblocalremoved = DirectCast(list(4), ArrayList)
                tblocalassetnumber = DirectCast(list(5), ArrayList)
                tblocalpurchdate = DirectCast(list(6), ArrayList)
                tblocalcoverfact = DirectCast(list(7), ArrayList)
                tblocalcaldate = DirectCast(list(8), ArrayList)
                tblocalduedate = DirectCast(list(9), ArrayList)
                tblocaltracedoc = DirectCast(list(10), ArrayList)
                tblocalmanufacturer = DirectCast(list(11), ArrayList)
                tblocalinterval = DirectCast(list(12), ArrayList)
                tblocalintervalunit = DirectCast(list(13), ArrayList)
                tblocalintervalunitcode = DirectCast(list(14), ArrayList)
                tblocalcalibhier = DirectCast(list(15), ArrayList)
                tblocalnote = DirectCast(list(16), ArrayList)
                tblocaldocumentlinkxml = DirectCast(list(17), ArrayList)
                tblomodmodules = DirectCast(list(38), ArrayList)


                'get nominals includes calon, OM or OC    regular
                tblomodmodel = DirectCast(list(18), ArrayList)
                tblomodserno = DirectCast(list(19), ArrayList)
                tblomodisnewest = DirectCast(list(20), ArrayList)
                tblomodisactive = DirectCast(list(21), ArrayList)
                tblomodremoved = DirectCast(list(22), ArrayList)
                tblomodassetnumber = DirectCast(list(23), ArrayList)
                tblomodpurchdate = DirectCast(list(24), ArrayList)
                tblomodcaldate = DirectCast(list(25), ArrayList)
                tblomodduedate = DirectCast(list(26), ArrayList)
                tblomodtracedoc = DirectCast(list(27), ArrayList)
                tblomodcallaboratory = DirectCast(list(28), ArrayList)
                tblomodconnectionstring = DirectCast(list(29), ArrayList)
                tblomodmanufacturer = DirectCast(list(30), ArrayList)
                tblomodintervall = DirectCast(list(31), ArrayList)
                tblomodintervallunit = DirectCast(list(32), ArrayList)
                tblomodintervallunitcode = DirectCast(list(33), ArrayList)
                tblomodnote = DirectCast(list(34), ArrayList)
                tblomoddocumentlinkxml = DirectCast(list(35), ArrayList)
                ' Position 36 of the output-side list supplies OMODULEUNCERTAINTY. This ends stage
                ' two.
                tblomoduncertainty = DirectCast(list(36), ArrayList)
            End If
        Catch ex2 As Exception
        End Try

        'get ex variables
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME"), IDataParameter).Value = "REGULARRESULTPOINT"
        ' The exclude-variable query takes twelve table-name slots. Only the first two are filled,
        ' with the regular and switch result-point tables. The other ten are sent as DBNull.
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME1"), IDataParameter).Value = "SWITCHRESULTPOINT"
        ' Slots TABLENAME2 to TABLENAME11 are set to DBNull.Value rather than Nothing, so each
        ' parameter is still sent with a database null.
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME2"), IDataParameter).Value = System.DBNull.Value
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME3"), IDataParameter).Value = System.DBNull.Value
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME4"), IDataParameter).Value = System.DBNull.Value
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME5"), IDataParameter).Value = System.DBNull.Value
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME6"), IDataParameter).Value = System.DBNull.Value
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME7"), IDataParameter).Value = System.DBNull.Value
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME8"), IDataParameter).Value = System.DBNull.Value
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME9"), IDataParameter).Value = System.DBNull.Value
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME10"), IDataParameter).Value = System.DBNull.Value
        DirectCast(cmdSelectExcludeVars.Parameters.Item("TABLENAME11"), IDataParameter).Value = System.DBNull.Value

        ' The reader is passed straight to ReadExcludeVars, and its result becomes the exclusion
        ' list. The same list applies to the scale and checklist results, even though their table
        ' names are not among the parameters.
        ex_Vars = ReadExcludeVars(cmdSelectExcludeVars.ExecuteReader(CommandBehavior.SingleResult))

        ' This is stage three, choosing the query for the result rows. Average results are keyed
        ' by event code plus the as-found flag. Single results are keyed by the repeat code.
        If _bSwitch Then
            'get values only for each operation series that has been selected
            If resObj.IsAverage Then
                ' Average queries have a separate command for Oracle. ValleRo.Helpers.IsOracle
                ' picks between the two, and both take the same EVENTCODE and ASFOUND parameters.
                If ValleRo.Helpers.IsOracle Then
                    cmdSelectAverageSwitchResultOracle.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    ' EventCode and AsFound, rather than RepeatCode, select the rows to average.
                    ' That is why the average branch does not depend on the repeat code used for
                    ' the nominals.
                    DirectCast(cmdSelectAverageSwitchResultOracle.Parameters.Item("EVENTCODE"), IDataParameter).Value = resObj.EventCode
                    DirectCast(cmdSelectAverageSwitchResultOracle.Parameters.Item("ASFOUND"), IDataParameter).Value = resObj.AsFound
                    dr = cmdSelectAverageSwitchResultOracle.ExecuteReader(CommandBehavior.SingleResult)
                Else
                    cmdSelectAverageSwitchResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    DirectCast(cmdSelectAverageSwitchResult.Parameters.Item("EVENTCODE"), IDataParameter).Value = resObj.EventCode
                    DirectCast(cmdSelectAverageSwitchResult.Parameters.Item("ASFOUND"), IDataParameter).Value = resObj.AsFound
                    dr = cmdSelectAverageSwitchResult.ExecuteReader(CommandBehavior.SingleResult)
                End If

            Else
                ' A non-average switch result is read by repeat code. This is the only switch case
                ' that later gets the 78 reference fields.
                cmdSelectSwitchResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                DirectCast(cmdSelectSwitchResult.Parameters.Item("CODE"), IDataParameter).Value = resObj.RepeatCode
                dr = cmdSelectSwitchResult.ExecuteReader(CommandBehavior.SingleResult)
            End If

        ElseIf _bScale Then
            'get values only for each operation series that has been selected
            cmdSelectScaleResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            ' Scale results are always read by repeat code. There is no average variant for the
            ' scale mode.
            DirectCast(cmdSelectScaleResult.Parameters.Item("CODE"), IDataParameter).Value = resObj.RepeatCode
            dr = cmdSelectScaleResult.ExecuteReader(CommandBehavior.SingleResult)
        ElseIf _bCheckList Then
            'get values only for each operation series that has been selected
            cmdSelectCheckListResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            ' Checklist results are also read by repeat code. Their extra fields come from
            ' GetCheckListTotalVariables rather than from lists loaded here.
            DirectCast(cmdSelectCheckListResult.Parameters.Item("CODE"), IDataParameter).Value = resObj.RepeatCode
            dr = cmdSelectCheckListResult.ExecuteReader(CommandBehavior.SingleResult)
        Else
            ' For process instruments, IsAverage decides both the query and, in the row loop,
            ' whether only the two nominal fields are appended or the full 81.
            If resObj.IsAverage Then
                ' This is the Oracle variant of the regular average query, with the same two
                ' parameters as the non-Oracle command below.
                If ValleRo.Helpers.IsOracle Then
                    cmdSelectAverageRegularResultOracle.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    DirectCast(cmdSelectAverageRegularResultOracle.Parameters.Item("EVENTCODE"), IDataParameter).Value = resObj.EventCode
                    DirectCast(cmdSelectAverageRegularResultOracle.Parameters.Item("ASFOUND"), IDataParameter).Value = resObj.AsFound
                    dr = cmdSelectAverageRegularResultOracle.ExecuteReader(CommandBehavior.SingleResult)
                Else
                    'get values only for each operation series that has been selected
                    cmdSelectAverageRegularResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    DirectCast(cmdSelectAverageRegularResult.Parameters.Item("EVENTCODE"), IDataParameter).Value = resObj.EventCode
                    DirectCast(cmdSelectAverageRegularResult.Parameters.Item("ASFOUND"), IDataParameter).Value = resObj.AsFound
                    dr = cmdSelectAverageRegularResult.ExecuteReader(CommandBehavior.SingleResult)
                End If

            Else
                'get values only for each operation series that has been selected
                cmdSelectRegularResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                DirectCast(cmdSelectRegularResult.Parameters.Item("CODE"), IDataParameter).Value = resObj.RepeatCode
                ' This is the non-average regular query. It is the case that emits the most fields
                ' per row: every non-excluded column plus 81 appended fields.
                dr = cmdSelectRegularResult.ExecuteReader(CommandBehavior.SingleResult)
            End If
        End If
        ' c is a zero-based row index. It starts at 0 and goes up by one per result row, and every
        ' nominal series and reference list is read at position c.
        Dim c As Integer = 0

        ' Each result row is turned into a block of RecordObj entries. Its non-excluded columns
        ' come first, in reader order, followed by the mode's appended fields in their fixed
        ' order.
        While dr.Read
            ' The column counter is reset for each row because the first pass below only counts
            ' columns and emits nothing.
            columncount = 0

            ' iCount is computed for the whole row before any RecordObj is created, because every
            ' entry of the row is given the same count.
            Dim iCount As Integer = 0
            Do While columncount < dr.FieldCount 'add to output
                ' ArrayList.Contains compares with Equals, so the names match exactly and
                ' case-sensitively. If ex_Vars holds "UNIT" and the column is named "Unit", the
                ' column is not excluded.
                If ex_Vars.Contains(dr.GetName(columncount)) Then
                    'skip the variable
                Else
                    iCount = iCount + 1
                End If
                columncount = columncount + 1
            Loop

            ' The appended fields are added to the count. In the scale, switch and process
            ' branches, each figure equals the number of fields appended below for that mode.
            If _bScale Then
                ' The scale count is 16: the input nominal, output nominal and remark, plus eight
                ' weight fields and five weight-set fields. Adding or removing a WEIGHTS… field
                ' below requires changing this number.
                iCount = iCount + 16
            ElseIf _bSwitch Then
                If Not resObj.IsAverage Then
                    ' The switch count is 78 because the set and reset sides each emit 19
                    ' calibrator fields and 20 module fields. Average switch results append
                    ' nothing, so nothing is added.
                    iCount = iCount + 78 'the header
                End If
            ElseIf _bCheckList Then
                ' The checklist count adds 4 for the fields that GetCheckListTotalVariables
                ' contributes in the row loop.
                iCount = iCount + 4 'the header
            Else
                If resObj.IsAverage Then
                    ' An average process result appends only INPUTNOMINALPOINT and
                    ' OUTPUTNOMINALPOINT, hence 2.
                    iCount = iCount + 2 'result point/production line
                Else
                    ' A single process result appends 3 nominal fields, the input point, output
                    ' point and remark, plus 78 reference fields: 19 each for ICAL and OCAL and 20
                    ' each for IMOD and OMOD. For example, 12 columns with 2 excluded gives 10 +
                    ' 81 = 91 entries for the row, each carrying 91.
                    iCount = iCount + 3 + 78 'result point/production line + average not calculated
                End If
            End If

            ' The second pass walks the same columns again and emits them. Its exclusion test must
            ' match the first pass, or the count would not match the entries produced.
            columncount = 0
            Do While columncount < dr.FieldCount 'add to output file
                If ex_Vars.Contains(dr.GetName(columncount)) Then
                    'skip the variable
                Else
                    If _bSwitch Then
                        ' Each column becomes one entry. It carries the mode's section name, the
                        ' column name, the provider's field type, the raw value (DBNull stays
                        ' DBNull) and the row count.
                        ro = New RecordObj("Calibration_Points.Switches", dr.GetName(columncount), dr.GetFieldType(columncount), dr.GetValue(columncount), iCount)
                        RecObjs.Add(ro)
                    ElseIf _bScale Then
                        ro = New RecordObj("Calibration_Points.Weighing_Instruments", dr.GetName(columncount), dr.GetFieldType(columncount), dr.GetValue(columncount), iCount)
                        RecObjs.Add(ro)
                    ElseIf _bCheckList Then
                        ro = New RecordObj("Calibration_Points.Check_Lists", dr.GetName(columncount), dr.GetFieldType(columncount), dr.GetValue(columncount), iCount)
                        RecObjs.Add(ro)
                    Else
                        ' Process instruments are the fallback. A row from any query that is not
                        ' switch, scale or checklist goes under the Process_Instruments section.
                        ro = New RecordObj("Calibration_Points.Process_Instruments", dr.GetName(columncount), dr.GetFieldType(columncount), dr.GetValue(columncount), iCount)
                        RecObjs.Add(ro)
                    End If
                End If
                columncount = columncount + 1
            Loop


            ' Scale rows append 16 string fields, each guarded by its own Try. A missing list, a
            ' Nothing series or an index past its end turns into an empty string, and the block
            ' count stays at 16 whatever the data.
            If _bScale Then
                'attach read the outputs
                Try
                    ' regularOpSeries was filled in stage one, because the scale mode passes that
                    ' stage's condition. If stage one failed, it is Nothing and this field becomes
                    ' "".
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "INPUTNOMINALPOINT", System.Type.GetType("System.String"), regularOpSeries.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "INPUTNOMINALPOINT", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ' Each appended field is declared with type System.String, but its value is
                    ' whatever object the list holds at position c. For example, a Double in
                    ' SwOpSeries is passed as a Double.
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "OUTPUTNOMINALPOINT", System.Type.GetType("System.String"), SwOpSeries.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "OUTPUTNOMINALPOINT", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ' tblnomremark is set only by the stage-one calls. When they do not populate
                    ' it, it stays Nothing and every row gets an empty NOMINALREMARK.
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "NOMINALREMARK", System.Type.GetType("System.String"), tblnomremark.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "NOMINALREMARK", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ' The weight-set entry for row c is taken positionally. If the scale query
                    ' returns more rows than GetScaleWeightsForCertificates returned entries, the
                    ' extra rows get empty strings here.
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETS", System.Type.GetType("System.String"), tblweightsets.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETS", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ' The WEIGHTS field and the WEIGHTS… fields that follow use the same index c,
                    ' so one row's weight data all comes from the same position across the lists.
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTS", System.Type.GetType("System.String"), tblweights.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTS", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ' The calibration date is written as whatever object the list holds.
                    ' Formatting is left to the caller of GetScaleWeightsForCertificates or the
                    ' report consumer.
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSCALDATE", System.Type.GetType("System.String"), tblweightscaldate.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSCALDATE", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSDUEDATE", System.Type.GetType("System.String"), tblweightsduedate.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSDUEDATE", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSTRACEDOC", System.Type.GetType("System.String"), tblweightstracedoc.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSTRACEDOC", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSCALLABORATORY", System.Type.GetType("System.String"), tblweightscallaboratory.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSCALLABORATORY", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSMANUFACTURER", System.Type.GetType("System.String"), tblweightsmanufacturer.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSMANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ' The output field name is spelled DOCUMENTLINKXML, while the variable is
                    ' spelled with "doucment". The emitted name is the string literal, not the
                    ' variable name.
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSDOCUMENTLINKXML", System.Type.GetType("System.String"), tblweightsdoucmentlinkxml.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSDOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                'set the weigh instument specifica into the array list
                Try
                    ' The weight-set fields come from positions 8 to 12 of the scale list and
                    ' follow the individual weight fields in this fixed order.
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSCALDATE", System.Type.GetType("System.String"), tblweightsetscaldate.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSCALDATE", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSDUEDATE", System.Type.GetType("System.String"), tblweightsetsduedate.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSDUEDATE", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSTRACEDOC", System.Type.GetType("System.String"), tblweightsetstracedoc.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSTRACEDOC", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSMANUFACTURER", System.Type.GetType("System.String"), tblweightsetsmanufacturer.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSMANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ' This is the last of the 16 scale fields. The appended count in the first
                    ' pass must stay in step with this block.
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSDOCUMENTLINKXML", System.Type.GetType("System.String"), tblweightsetsdoucmentlinkxml.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSDOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try

            ElseIf _bSwitch Then
                'attach read the outputs
                'set set_curr 
                If Not resObj.IsAverage Then
                    ' Switch rows append the set side and then the reset side, 78 fields in all,
                    ' and only for non-average results, matching the iCount adjustment. Each
                    ' guarded read falls back to "" when entry c is missing.
                    Try
                        ' The calibrators come first in the emitted order, although they sit at
                        ' position 37 of the source list. Consumers see the field order of this
                        ' block, not the order of that list.
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_CALIBRATORS", System.Type.GetType("System.String"), tblsetcal_calibrators.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_CALIBRATORS", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ' The calibrator fields then follow in the same order as list positions 0
                        ' to 17: model, serial number and so on.
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_MODEL", System.Type.GetType("System.String"), tblsetcal_model.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_MODEL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_SERNO", System.Type.GetType("System.String"), tblsetcal_serno.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_SERNO", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_ISNEWEST", System.Type.GetType("System.String"), tblsetcal_isnewest.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_ISNEWEST", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_ISACTIVE", System.Type.GetType("System.String"), tblsetcal_isactive.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_ISACTIVE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_REMOVED", System.Type.GetType("System.String"), tblsetcal_removed.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_REMOVED", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_ASSETNUMBER", System.Type.GetType("System.String"), tblsetcal_assetnumber.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_ASSETNUMBER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_PURCHDATE", System.Type.GetType("System.String"), tblsetcal_purchdate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_PURCHDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ' The coverage factor is emitted for calibrators only. The module blocks
                        ' have no COVERFACT field, which is one reason calibrator blocks hold 19
                        ' fields and module blocks 20.
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_COVERFACT", System.Type.GetType("System.String"), tblsetcal_coverfact.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_COVERFACT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_CALDATE", System.Type.GetType("System.String"), tblsetcal_caldate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_CALDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_DUEDATE", System.Type.GetType("System.String"), tblsetcal_duedate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_DUEDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_TRACEDOC", System.Type.GetType("System.String"), tblsetcal_tracedoc.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_TRACEDOC", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_MANUFACTURER", System.Type.GetType("System.String"), tblsetcal_manufacturer.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_MANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ' The output name is SETCAL_INTERVAL, spelled with a single L, while the
                        ' source variable is tblsetcal_intervall.
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_INTERVAL", System.Type.GetType("System.String"), tblsetcal_intervall.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_INTERVAL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_INTERVALUNIT", System.Type.GetType("System.String"), tblsetcal_intervallunit.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_INTERVALUNIT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_INTERVALUNITCODE", System.Type.GetType("System.String"), tblsetcal_intervallunitcode.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_INTERVALUNITCODE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_CALIBHIER", System.Type.GetType("System.String"), tblsetcal_calibhier.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_CALIBHIER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_NOTE", System.Type.GetType("System.String"), tblsetcal_note.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_NOTE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), tblsetcal_documentlinkxml.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETCAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    'set set_mod
                    Try
                        ' The module block starts with the modules list from position 38, followed
                        ' by the module fields in list order.
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_MODULES", System.Type.GetType("System.String"), tblsetmod_modules.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_MODULES", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_MODEL", System.Type.GetType("System.String"), tblsetmod_model.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_MODEL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_SERNO", System.Type.GetType("System.String"), tblsetmod_serno.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_SERNO", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_ISNEWEST", System.Type.GetType("System.String"), tblsetmod_isnewest.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_ISNEWEST", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_ISACTIVE", System.Type.GetType("System.String"), tblsetmod_isactive.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_ISACTIVE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_REMOVED", System.Type.GetType("System.String"), tblsetmod_removed.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_REMOVED", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_ASSETNUMBER", System.Type.GetType("System.String"), tblsetmod_assetnumber.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_ASSETNUMBER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_PURCHDATE", System.Type.GetType("System.String"), tblsetmod_purchdate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_PURCHDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_CALDATE", System.Type.GetType("System.String"), tblsetmod_caldate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_CALDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_DUEDATE", System.Type.GetType("System.String"), tblsetmod_duedate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_DUEDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_TRACEDOC", System.Type.GetType("System.String"), tblsetmod_tracedoc.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_TRACEDOC", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ' CALLABORATORY and CONNECTIONSTRING appear only in module blocks, in
                        ' place of the calibrators' COVERFACT and CALIBHIER. With MODULES and the
                        ' uncertainty field, they bring a module block to 20 fields.
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_CALLABORATORY", System.Type.GetType("System.String"), tblsetmod_callaboratory.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_CALLABORATORY", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), tblsetmod_connectionstring.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_MANUFACTURER", System.Type.GetType("System.String"), tblsetmod_manufacturer.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_MANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_INTERVAL", System.Type.GetType("System.String"), tblsetmod_intervall.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_INTERVAL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_INTERVALUNIT", System.Type.GetType("System.String"), tblsetmod_intervallunit.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_INTERVALUNIT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), tblsetmod_intervallunitcode.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_NOTE", System.Type.GetType("System.String"), tblsetmod_note.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_NOTE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), tblsetmod_documentlinkxml.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ' The module uncertainty closes the set side. Its name has no underscore,
                        ' unlike the other SETMOD_ fields.
                        ro = New RecordObj("Calibration_Points.Switches", "SETMODULEUNCERTAINTY", System.Type.GetType("System.String"), tblsetcal_moduleuncertainty.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "SETMODULEUNCERTAINTY", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    'set reset_curr 
                    Try
                        ' The reset side repeats the same 39 fields with the RESET prefix, in the
                        ' same order, taken from the second switch reference call.
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_CALIBRATORS", System.Type.GetType("System.String"), tblresetcal_calibrators.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_CALIBRATORS", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_MODEL", System.Type.GetType("System.String"), tblresetcal_model.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_MODEL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_SERNO", System.Type.GetType("System.String"), tblresetcal_serno.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_SERNO", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_ISNEWEST", System.Type.GetType("System.String"), tblresetcal_isnewest.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_ISNEWEST", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_ISACTIVE", System.Type.GetType("System.String"), tblresetcal_isactive.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_ISACTIVE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_REMOVED", System.Type.GetType("System.String"), tblresetcal_removed.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_REMOVED", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_ASSETNUMBER", System.Type.GetType("System.String"), tblresetcal_assetnumber.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_ASSETNUMBER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_PURCHDATE", System.Type.GetType("System.String"), tblresetcal_purchdate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_PURCHDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_COVERFACT", System.Type.GetType("System.String"), tblresetcal_coverfact.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_COVERFACT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_CALDATE", System.Type.GetType("System.String"), tblresetcal_caldate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_CALDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_DUEDATE", System.Type.GetType("System.String"), tblresetcal_duedate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_DUEDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_TRACEDOC", System.Type.GetType("System.String"), tblresetcal_tracedoc.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_TRACEDOC", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_MANUFACTURER", System.Type.GetType("System.String"), tblresetcal_manufacturer.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_MANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_INTERVAL", System.Type.GetType("System.String"), tblresetcal_intervall.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_INTERVAL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_INTERVALUNIT", System.Type.GetType("System.String"), tblresetcal_intervallunit.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_INTERVALUNIT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_INTERVALUNITCODE", System.Type.GetType("System.String"), tblresetcal_intervallunitcode.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_INTERVALUNITCODE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_CALIBHIER", System.Type.GetType("System.String"), tblresetcal_calibhier.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_CALIBHIER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_NOTE", System.Type.GetType("System.String"), tblresetcal_note.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_NOTE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), tblresetcal_documentlinkxml.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETCAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    'set reset_mod
                    Try
                        ' The reset modules come from position 38 of the second call's list.
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_MODULES", System.Type.GetType("System.String"), tblresetmod_modules.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_MODULES", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_MODEL", System.Type.GetType("System.String"), tblresetmod_model.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_MODEL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_SERNO", System.Type.GetType("System.String"), tblresetmod_serno.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_SERNO", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_ISNEWEST", System.Type.GetType("System.String"), tblresetmod_isnewest.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_ISNEWEST", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_ISACTIVE", System.Type.GetType("System.String"), tblresetmod_isactive.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_ISACTIVE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_REMOVED", System.Type.GetType("System.String"), tblresetmod_removed.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_REMOVED", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_ASSETNUMBER", System.Type.GetType("System.String"), tblresetmod_assetnumber.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_ASSETNUMBER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_PURCHDATE", System.Type.GetType("System.String"), tblresetmod_purchdate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_PURCHDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_CALDATE", System.Type.GetType("System.String"), tblresetmod_caldate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_CALDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_DUEDATE", System.Type.GetType("System.String"), tblresetmod_duedate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_DUEDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_TRACEDOC", System.Type.GetType("System.String"), tblresetmod_tracedoc.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_TRACEDOC", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_CALLABORATORY", System.Type.GetType("System.String"), tblresetmod_callaboratory.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_CALLABORATORY", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), tblresetmod_connectionstring.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_MANUFACTURER", System.Type.GetType("System.String"), tblresetmod_manufacturer.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_MANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_INTERVAL", System.Type.GetType("System.String"), tblresetmod_intervall.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_INTERVAL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_INTERVALUNIT", System.Type.GetType("System.String"), tblresetmod_intervallunit.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_INTERVALUNIT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), tblresetmod_intervallunitcode.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_NOTE", System.Type.GetType("System.String"), tblresetmod_note.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_NOTE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), tblresetmod_documentlinkxml.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ' The reset uncertainty ends the 78 switch fields. Any new switch field
                        ' has to be added here and counted in the 78 above.
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMODULEUNCERTAINTY", System.Type.GetType("System.String"), tblresetmodule_uncertainty.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Switches", "RESETMODULEUNCERTAINTY", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                End If

            ElseIf _bCheckList Then
                'get the total variables from the check list complete office script
                RecObjs = GetCheckListTotalVariables(RecObjs, "Calibration_Points.Check_Lists", dataConnection, resObj.RepeatCode, iCount)
            Else
                ' Process rows always append the input and output nominal points, including for
                ' average results. This covers the +2 in the count. Entry c of each series is
                ' used, and "" when the series is Nothing or too short.
                Try
                    ro = New RecordObj("Calibration_Points.Process_Instruments", "INPUTNOMINALPOINT", System.Type.GetType("System.String"), regularOpSeries.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Process_Instruments", "INPUTNOMINALPOINT", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try
                Try
                    ' SwOpSeries holds the output-side nominals. On the user-defined path these
                    ' are the stored output points when OUTPUTPOINTS is set, and values computed
                    ' through F otherwise.
                    ro = New RecordObj("Calibration_Points.Process_Instruments", "OUTPUTNOMINALPOINT", System.Type.GetType("System.String"), SwOpSeries.Item(c), iCount)
                    RecObjs.Add(ro)
                Catch
                    ro = New RecordObj("Calibration_Points.Process_Instruments", "OUTPUTNOMINALPOINT", System.Type.GetType("System.String"), "", iCount)
                    RecObjs.Add(ro)
                End Try

                ' Only single (non-average) results append the remark and the 78 reference fields.
                ' The number appended here and the 3 + 78 in the first pass must stay equal.
                If Not resObj.IsAverage Then
                    Try
                        ' The remark is read from the list passed to the Input-role nominal call.
                        ' A missing or short list gives "".
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "NOMINALREMARK", System.Type.GetType("System.String"), tblnomremark.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "NOMINALREMARK", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ' The input calibrator block begins, in the same 19-field shape as the
                        ' switch calibrator blocks but with the ICAL_ prefix.
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_CALIBRATORS", System.Type.GetType("System.String"), tblical_calibrators.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_CALIBRATORS", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_MODEL", System.Type.GetType("System.String"), tblicalmodel.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_MODEL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_SERNO", System.Type.GetType("System.String"), tblicalserno.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_SERNO", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_ISNEWEST", System.Type.GetType("System.String"), tblicalisnewest.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_ISNEWEST", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_ISACTIVE", System.Type.GetType("System.String"), tblicalisactive.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_ISACTIVE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_REMOVED", System.Type.GetType("System.String"), tblicalremoved.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_REMOVED", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_ASSETNUMBER", System.Type.GetType("System.String"), tblicalassetnumber.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_ASSETNUMBER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_PURCHDATE", System.Type.GetType("System.String"), tblicalpurchdate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_PURCHDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ' The coverage factor at position 7 of the True list becomes
                        ' ICAL_COVERFACT.
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_COVERFACT", System.Type.GetType("System.String"), tblicalcoverfact.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_COVERFACT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_CALDATE", System.Type.GetType("System.String"), tblicalcaldate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_CALDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_DUEDATE", System.Type.GetType("System.String"), tblicalduedate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_DUEDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_TRACEDOC", System.Type.GetType("System.String"), tblicaltracedoc.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_TRACEDOC", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_MANUFACTURER", System.Type.GetType("System.String"), tblicalmanufacturer.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_MANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_INTERVAL", System.Type.GetType("System.String"), tblicalinterval.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_INTERVAL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_INTERVALUNIT", System.Type.GetType("System.String"), tblicalintervalunit.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_INTERVALUNIT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_INTERVALUNITCODE", System.Type.GetType("System.String"), tblicalintervalunitcode.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_INTERVALUNITCODE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_CALIBHIER", System.Type.GetType("System.String"), tblicalcalibhier.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_CALIBHIER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_NOTE", System.Type.GetType("System.String"), tblicalnote.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_NOTE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), tblicaldocumentlinkxml.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ' The input module block has 20 fields, starting with the position-38
                        ' modules.
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_MODULES", System.Type.GetType("System.String"), tblimodmodules.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_MODULES", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_MODEL", System.Type.GetType("System.String"), tblimodmodel.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_MODEL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_SERNO", System.Type.GetType("System.String"), tblimodserno.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_SERNO", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_ISNEWEST", System.Type.GetType("System.String"), tblimodisnewest.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_ISNEWEST", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_ISACTIVE", System.Type.GetType("System.String"), tblimodisactive.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_ISACTIVE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_REMOVED", System.Type.GetType("System.String"), tblimodremoved.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_REMOVED", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_ASSETNUMBER", System.Type.GetType("System.String"), tblimodassetnumber.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_ASSETNUMBER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_PURCHDATE", System.Type.GetType("System.String"), tblimodpurchdate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_PURCHDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_CALDATE", System.Type.GetType("System.String"), tblimodcaldate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_CALDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_DUEDATE", System.Type.GetType("System.String"), tblimodduedate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_DUEDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_TRACEDOC", System.Type.GetType("System.String"), tblimodtracedoc.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_TRACEDOC", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_CALLABORATORY", System.Type.GetType("System.String"), tblimodcallaboratory.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_CALLABORATORY", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), tblimodconnectionstring.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_MANUFACTURER", System.Type.GetType("System.String"), tblimodmanufacturer.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_MANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_INTERVAL", System.Type.GetType("System.String"), tblimodinterval.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_INTERVAL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_INTERVALUNIT", System.Type.GetType("System.String"), tblimodintervalunit.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_INTERVALUNIT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), tblimodintervalunitcode.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_NOTE", System.Type.GetType("System.String"), tblimodnote.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_NOTE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), tblimoddocumentlinkxml.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ' IMODULEUNCERTAINTY, from position 36 of the True list, closes the input
                        ' side.
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMODULEUNCERTAINTY", System.Type.GetType("System.String"), tblimoduncertainty.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "IMODULEUNCERTAINTY", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ' The output side starts here. Its calibrators come from position 37 of
                        ' the False list, in the same 19-field order as ICAL.
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_CALIBRATORS", System.Type.GetType("System.String"), tblocal_calibrators.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_CALIBRATORS", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_MODEL", System.Type.GetType("System.String"), tblocalmodel.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_MODEL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_SERNO", System.Type.GetType("System.String"), tblocalserno.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_SERNO", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_ISNEWEST", System.Type.GetType("System.String"), tblocalisnewest.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_ISNEWEST", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_ISACTIVE", System.Type.GetType("System.String"), tblocalisactive.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_ISACTIVE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_REMOVED", System.Type.GetType("System.String"), tblocalremoved.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_REMOVED", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_ASSETNUMBER", System.Type.GetType("System.String"), tblocalassetnumber.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_ASSETNUMBER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_PURCHDATE", System.Type.GetType("System.String"), tblocalpurchdate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_PURCHDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_COVERFACT", System.Type.GetType("System.String"), tblocalcoverfact.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_COVERFACT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_CALDATE", System.Type.GetType("System.String"), tblocalcaldate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_CALDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_DUEDATE", System.Type.GetType("System.String"), tblocalduedate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_DUEDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_TRACEDOC", System.Type.GetType("System.String"), tblocaltracedoc.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_TRACEDOC", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_MANUFACTURER", System.Type.GetType("System.String"), tblocalmanufacturer.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_MANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_INTERVAL", System.Type.GetType("System.String"), tblocalinterval.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_INTERVAL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_INTERVALUNIT", System.Type.GetType("System.String"), tblocalintervalunit.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_INTERVALUNIT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_INTERVALUNITCODE", System.Type.GetType("System.String"), tblocalintervalunitcode.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_INTERVALUNITCODE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_CALIBHIER", System.Type.GetType("System.String"), tblocalcalibhier.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_CALIBHIER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_NOTE", System.Type.GetType("System.String"), tblocalnote.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_NOTE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), tblocaldocumentlinkxml.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try

                    Try
                        ' The output module block has 20 fields, taken from positions 18 to 36 and
                        ' 38 of the False list.
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_MODULES", System.Type.GetType("System.String"), tblomodmodules.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_MODULES", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_MODEL", System.Type.GetType("System.String"), tblomodmodel.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_MODEL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_SERNO", System.Type.GetType("System.String"), tblomodserno.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_SERNO", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_ISNEWEST", System.Type.GetType("System.String"), tblomodisnewest.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_ISNEWEST", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_ISACTIVE", System.Type.GetType("System.String"), tblomodisactive.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_ISACTIVE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_REMOVED", System.Type.GetType("System.String"), tblomodremoved.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_REMOVED", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_ASSETNUMBER", System.Type.GetType("System.String"), tblomodassetnumber.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_ASSETNUMBER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_PURCHDATE", System.Type.GetType("System.String"), tblomodpurchdate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_PURCHDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_CALDATE", System.Type.GetType("System.String"), tblomodcaldate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_CALDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_DUEDATE", System.Type.GetType("System.String"), tblomodduedate.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_DUEDATE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_TRACEDOC", System.Type.GetType("System.String"), tblomodtracedoc.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_TRACEDOC", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_CALLABORATORY", System.Type.GetType("System.String"), tblomodcallaboratory.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_CALLABORATORY", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), tblomodconnectionstring.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_MANUFACTURER", System.Type.GetType("System.String"), tblomodmanufacturer.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_MANUFACTURER", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_INTERVAL", System.Type.GetType("System.String"), tblomodintervall.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_INTERVAL", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_INTERVALUNIT", System.Type.GetType("System.String"), tblomodintervallunit.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_INTERVALUNIT", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), tblomodintervallunitcode.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_NOTE", System.Type.GetType("System.String"), tblomodnote.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_NOTE", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), tblomoddocumentlinkxml.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                    Try
                        ' This is the last field of a non-average process row, completing 3 + 78
                        ' appended fields.
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMODULEUNCERTAINTY", System.Type.GetType("System.String"), tblomoduncertainty.Item(c), iCount)
                        RecObjs.Add(ro)
                    Catch ex2 As Exception
                        ro = New RecordObj("Calibration_Points.Process_Instruments", "OMODULEUNCERTAINTY", System.Type.GetType("System.String"), "", iCount)
                        RecObjs.Add(ro)
                    End Try
                End If
            End If
            ' The row index advances for every row, in every mode. A row whose fields all fell
            ' back to "" still uses up one position in each list, so the following rows stay
            ' aligned.
            c = c + 1
        End While

        'return
        dr.Close()
        ' The RecordObj entries come back as one flat array, in row order and, within a row, in
        ' emitted order. Each entry's count records how many entries belong to its row, which lets
        ' consumers split the array back into rows. An empty result set gives an empty array.
        Return CType(RecObjs.ToArray(GetType(RecordObj)), RecordObj())
    End Function

End Class
