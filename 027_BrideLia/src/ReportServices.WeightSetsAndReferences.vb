Imports ValleRo.BxDef
Imports ValtaRa.BxDataDef.TableDef
Imports ValleRo.BxExpr
Imports ValtaRa.BxTFDef
Imports System.Runtime.InteropServices
Imports Microsoft.SqlServer.Management.Smo
Imports ValleRoExceptions.ExceptClass
Imports ValleRo.BxData
Imports ValleRo.RenleRo
Imports ValleRo
Imports BxLibCS

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices


    ''' <summary>
    ''' Builds the scale-weight report variables for one result by calling
    ''' GetScaleWeightsForCertificateVariables with resObj.RepeatCode and turning positions 0
    ''' through 14 of the returned list into String-typed RecordObj entries in the
    ''' "Calibration.Results" group. Each position is read in its own Try block, so one unreadable
    ''' position only blanks its own entry. If no fallback constructor throws, the result always has
    ''' fifteen entries in a fixed order. Callers can therefore rely on the position as well as on
    ''' the variable name.
    ''' </summary>
    Private Function GetAllUsedWeightSets(ByVal resObj As Result, _
                               ByVal dataConnection As IDataConnection) As ArrayList
        ' Entries are appended in the order of the Try blocks below, so this list's order follows
        ' the blocks and not the source list's index order. Both orders happen to agree here, from
        ' index 0 up to 14.
        Dim reportVariables As New ArrayList
        ' This call is outside any Try, so an exception from the lookup leaves the method. If it
        ' returns Nothing, every indexed read below raises an exception and is caught, and all
        ' fifteen values become empty strings.
        Dim ScaleWeightReportVariables As ArrayList = _
                 GetScaleWeightsForCertificateVariables(resObj.RepeatCode, dataConnection)
        ' These three are declared at method level and are reused by both branches of their Try
        ' blocks. The other entries use Dim inside each branch instead, which is legal because Try
        ' and Catch are separate block scopes.
        Dim currScaleWeightSets As RecordObj
        Dim currScaleWeights As RecordObj
        Dim currScaleWeightsWithCalInterval As RecordObj


        ' Index 0 feeds SCALEWEIGHTSETSALLUSED. Reading past the end of an ArrayList raises
        ' ArgumentOutOfRangeException, which the bare Catch turns into an empty value for this
        ' variable.
        Try
            currScaleWeightSets = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSED", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(0), 2)
            reportVariables.Add(currScaleWeightSets)
        Catch
            ' The fallback keeps the variable name, type and final argument identical to the Try
            ' branch and changes only the value to an empty string. A report that looks this name
            ' up still finds it. If this constructor throws as well, the exception is not caught
            ' here and ends the method.
            currScaleWeightSets = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSED", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSets)
        End Try

        ' Index 1 feeds SCALEWEIGHTSALLUSED. Example: if the lookup returns only one item, index 0
        ' is filled, and this block and every later one fall into their Catch branches with empty
        ' values.
        Try
            currScaleWeights = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSED", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(1), 2)
            reportVariables.Add(currScaleWeights)
        Catch
            currScaleWeights = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSED", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeights)
        End Try

        ' Indices 2 to 7 are the weight-level details: calibration date, due date, traceability
        ' document, calibration laboratory, manufacturer and document-link XML. All of them use
        ' the SCALEWEIGHTSALLUSED prefix.
        Try
            ' The local declared here and the one in the Catch branch share a name but are
            ' distinct variables. Each lives only inside its own block and exists only to be added
            ' to the list.
            Dim currScaleWeightSetsCalDate As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDCALDATE", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(2), 2)
            reportVariables.Add(currScaleWeightSetsCalDate)
        Catch
            Dim currScaleWeightSetsCalDate As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDCALDATE", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsCalDate)
        End Try

        ' Index 3 is the weight due date. Like every value here it is passed on unchanged, so any
        ' formatting of the date comes from the list that GetScaleWeightsForCertificateVariables
        ' builds.
        Try
            Dim currScaleWeightSetsDueDate As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDDUEDATE", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(3), 2)
            reportVariables.Add(currScaleWeightSetsDueDate)
        Catch
            Dim currScaleWeightSetsDueDate As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDDUEDATE", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsDueDate)
        End Try

        ' Index 4 feeds SCALEWEIGHTSALLUSEDTRACEDOC. An exception raised inside the RecordObj
        ' constructor or Add is also caught by the bare Catch, not only a bad index.
        Try
            Dim currScaleWeightSetsTraceDoc As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDTRACEDOC", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(4), 2)
            reportVariables.Add(currScaleWeightSetsTraceDoc)
        Catch
            Dim currScaleWeightSetsTraceDoc As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDTRACEDOC", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsTraceDoc)
        End Try

        ' Index 5 is the laboratory entry. It exists only for the weight-level family, since the
        ' set-level variables from index 8 onward have no laboratory name.
        Try
            Dim currScaleWeightSetsCalibrationLab As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDCALLABORATORY", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(5), 2)
            reportVariables.Add(currScaleWeightSetsCalibrationLab)
        Catch
            Dim currScaleWeightSetsCalibrationLab As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDCALLABORATORY", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsCalibrationLab)
        End Try

        ' Index 6 feeds the weight-level manufacturer. The same local name is reused later for the
        ' set-level manufacturer at index 11, which is allowed because each Dim is scoped to its
        ' own Try or Catch block.
        Try
            Dim currScaleWeightSetsManufacturer As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDMANUFACTURER", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(6), 2)
            reportVariables.Add(currScaleWeightSetsManufacturer)
        Catch
            Dim currScaleWeightSetsManufacturer As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDMANUFACTURER", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsManufacturer)
        End Try

        ' Index 7 feeds SCALEWEIGHTSALLUSEDDOCUMENTLINKXML, the last weight-level entry before the
        ' set-level group starts.
        Try
            Dim currScaleWeightSetsdocumentLinkXML As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDDOCUMENTLINKXML", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(7), 2)
            reportVariables.Add(currScaleWeightSetsdocumentLinkXML)
        Catch
            Dim currScaleWeightSetsdocumentLinkXML As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDDOCUMENTLINKXML", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsdocumentLinkXML)
        End Try


        ' Indices 8 to 12 are the set-level details, using the SCALEWEIGHTSETSALLUSED prefix:
        ' calibration date, due date, traceability document, manufacturer and document-link XML.
        ' Example: a source list of 10 items fills indices 0–9, so the set trace document and
        ' everything after it come out empty.
        Try
            Dim currScaleWeightSetsWithCalDate As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDCALDATE", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(8), 2)
            reportVariables.Add(currScaleWeightSetsWithCalDate)
        Catch
            Dim currScaleWeightSetsWithCalDate As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDCALDATE", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsWithCalDate)
        End Try

        ' Index 9 is the set due date. An empty value here only means the source list was short or
        ' the read failed; this method does not tell those cases apart.
        Try
            Dim currScaleWeightSetsWithDueDate As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDDUEDATE", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(9), 2)
            reportVariables.Add(currScaleWeightSetsWithDueDate)
        Catch
            Dim currScaleWeightSetsWithDueDate As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDDUEDATE", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsWithDueDate)
        End Try

        ' Index 10 feeds SCALEWEIGHTSETSALLUSEDTRACEDOC. The type argument is always the String
        ' type, whatever object sits at this position.
        Try
            Dim currScaleWeightSetsWithTrace As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDTRACEDOC", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(10), 2)
            reportVariables.Add(currScaleWeightSetsWithTrace)
        Catch
            Dim currScaleWeightSetsWithTrace As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDTRACEDOC", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsWithTrace)
        End Try

        ' Index 11 feeds the set-level manufacturer under a name distinct from the weight-level
        ' one at index 6, so both can appear in the same report.
        Try
            Dim currScaleWeightSetsManufacturer As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDMANUFACTURER", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(11), 2)
            reportVariables.Add(currScaleWeightSetsManufacturer)
        Catch
            Dim currScaleWeightSetsManufacturer As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDMANUFACTURER", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsManufacturer)
        End Try

        ' Index 12 feeds SCALEWEIGHTSETSALLUSEDDOCUMENTLINKXML, closing the set-level detail
        ' group.
        Try
            Dim currScaleWeightSetsdocumentLinkXML As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDDOCUMENTLINKXML", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(12), 2)
            reportVariables.Add(currScaleWeightSetsdocumentLinkXML)
        Catch
            Dim currScaleWeightSetsdocumentLinkXML As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDDOCUMENTLINKXML", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsdocumentLinkXML)
        End Try

        ' The two calibration-interval entries come last, set-level at index 13 and then
        ' weight-level at index 14. New positions added to the source list would therefore follow
        ' index 14 rather than sit beside their family.
        Try
            Dim currScaleWeightSetsWithCalInterval As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDCALINTERVAL", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(13), 2)
            reportVariables.Add(currScaleWeightSetsWithCalInterval)
        Catch
            Dim currScaleWeightSetsWithCalInterval As RecordObj = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSETSALLUSEDCALINTERVAL", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightSetsWithCalInterval)
        End Try

        ' This reuses the method-level variable from the declarations above, unlike the
        ' block-local pattern of the preceding entries. The effect on the list is the same.
        Try
            currScaleWeightsWithCalInterval = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDCALINTERVAL", _
                                    System.Type.GetType("System.String"), _
                                    ScaleWeightReportVariables(14), 2)
            reportVariables.Add(currScaleWeightsWithCalInterval)
        Catch
            currScaleWeightsWithCalInterval = New RecordObj("Calibration.Results", _
                                    "SCALEWEIGHTSALLUSEDCALINTERVAL", _
                                    System.Type.GetType("System.String"), _
                                    "", 2)
            reportVariables.Add(currScaleWeightsWithCalInterval)
        End Try
        ' Returns a new list owned by the caller. It holds only RecordObj instances in the order
        ' they were added.
        Return reportVariables
    End Function

    ''' <summary>
    ''' Builds the calibrator and module reference variables for one of four groups, choosing a name
    ''' prefix from the two flags. It reads positions 0 through 16 of References. If no fallback
    ''' constructor throws, it always returns seventeen String-typed entries, with an empty value
    ''' for any position that could not be read or wrapped.
    ''' </summary>
    Private Function ReferenceVariables(ByVal bSwitch As Boolean, ByVal isInputOrSetPoint As Boolean, ByVal References As ArrayList) As ArrayList
        ' Every branch below assigns a value, so this empty initial value is never used in a name.
        Dim InputOrOutput As String = ""
        ' With bSwitch set, the prefix is "SET" or "RESET" and isInputOrSetPoint picks between
        ' them. Example: bSwitch True with isInputOrSetPoint False yields names such as
        ' "RESETCAL_ALLUSED_CALIBRATORS".
        If bSwitch Then
            If isInputOrSetPoint Then
                InputOrOutput = "SET"
            Else
                InputOrOutput = "RESET"
            End If
        Else
            ' Without bSwitch, the same flag picks "I" or "O". Example: False and True yields
            ' "ICAL_ALLUSED_CALIBRATORS", and False and False yields "OCAL_ALLUSED_CALIBRATORS".
            If isInputOrSetPoint Then
                InputOrOutput = "I"
            Else
                InputOrOutput = "O"
            End If
        End If
        ' The prefix is plain string concatenation with no separator, so each fixed suffix must
        ' start right after it, as in "SET" & "MOD_ALLUSED_MODULES".
        Dim reportVariables As ArrayList = New ArrayList
        ' Index 0 is the list of calibrators used. A References of Nothing, or one shorter than a
        ' given index, makes the read throw, and the Catch turns it into an empty entry.
        Try
            Dim currIOallUsedCal As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "CAL_ALLUSED_CALIBRATORS", _
                                                              System.Type.GetType("System.String"), _
                                                              References(0), 2)
            reportVariables.Add(currIOallUsedCal)
        Catch
            ' The fallback keeps the same prefixed name so the variable is always present for the
            ' chosen group. Only an exception from this fallback constructor itself would escape
            ' the method.
            Dim currIOallUsedCal As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "CAL_ALLUSED_CALIBRATORS", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedCal)
        End Try

        Try
            Dim currIOallUsedAsset As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "CAL_ALLUSED_ASSETNUMBER", _
                                                              System.Type.GetType("System.String"), _
                                                              References(1), 2)
            reportVariables.Add(currIOallUsedAsset)
        Catch
            Dim currIOallUsedAsset As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "CAL_ALLUSED_ASSETNUMBER", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedAsset)
        End Try

        ' Indices 2 to 6 are the calibrator details: calibration date, due date, traceability
        ' document, manufacturer and document-link XML. The calibrator family has no laboratory
        ' entry here.
        Try
            Dim currIOallUsedCalDate As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "CAL_ALLUSED_CALDATE", _
                                                              System.Type.GetType("System.String"), _
                                                              References(2), 2)
            reportVariables.Add(currIOallUsedCalDate)
        Catch
            Dim currIOallUsedCalDate As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "CAL_ALLUSED_CALDATE", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedCalDate)
        End Try

        Try
            Dim currIOallUsedDueDate As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "CAL_ALLUSED_DUEDATE", _
                                                              System.Type.GetType("System.String"), _
                                                              References(3), 2)
            reportVariables.Add(currIOallUsedDueDate)
        Catch
            Dim currIOallUsedDueDate As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "CAL_ALLUSED_DUEDATE", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedDueDate)
        End Try

        ' Index 4 feeds the calibrator trace document. An exception from RecordObj or Add is also
        ' caught, not only an out-of-range index.
        Try
            Dim currIOallUsedTrace As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "CAL_ALLUSED_TRACEDOC", _
                                                              System.Type.GetType("System.String"), _
                                                              References(4), 2)
            reportVariables.Add(currIOallUsedTrace)
        Catch
            Dim currIOallUsedTrace As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "CAL_ALLUSED_TRACEDOC", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedTrace)
        End Try

        Try
            Dim currIOallUsedManu As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "CAL_ALLUSED_MANUFACTURER", _
                                                              System.Type.GetType("System.String"), _
                                                              References(5), 2)
            reportVariables.Add(currIOallUsedManu)
        Catch
            Dim currIOallUsedManu As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "CAL_ALLUSED_MANUFACTURER", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedManu)
        End Try

        ' Index 6 feeds CAL_ALLUSED_DOCUMENTLINKXML, which closes the first calibrator block
        ' before the module entries begin.
        Try
            Dim currIOallUseddocumentLinkXML As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "CAL_ALLUSED_DOCUMENTLINKXML", _
                                                              System.Type.GetType("System.String"), _
                                                              References(6), 2)
            reportVariables.Add(currIOallUseddocumentLinkXML)
        Catch
            Dim currIOallUseddocumentLinkXML As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "CAL_ALLUSED_DOCUMENTLINKXML", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUseddocumentLinkXML)
        End Try

        ' Indices 7 to 14 are the module family: module list, asset numbers, calibration date, due
        ' date, traceability document, laboratory, manufacturer and document-link XML. Unlike the
        ' calibrator family, it includes a laboratory entry at index 12.
        Try
            Dim currIOallUsedModules As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "MOD_ALLUSED_MODULES", _
                                                              System.Type.GetType("System.String"), _
                                                              References(7), 2)
            reportVariables.Add(currIOallUsedModules)
        Catch
            Dim currIOallUsedModules As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "MOD_ALLUSED_MODULES", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedModules)
        End Try

        Try
            Dim currIOallUsedAssetNumbers As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "MOD_ALLUSED_ASSETNUMBER", _
                                                              System.Type.GetType("System.String"), _
                                                              References(8), 2)
            reportVariables.Add(currIOallUsedAssetNumbers)
        Catch
            Dim currIOallUsedAssetNumbers As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "MOD_ALLUSED_ASSETNUMBER", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedAssetNumbers)
        End Try

        ' Index 9 is the module calibration date. Values are passed on without conversion, so
        ' their format is whatever the caller put into References.
        Try
            Dim currIOallUsedModulesCalDate As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "MOD_ALLUSED_CALDATE", _
                                                              System.Type.GetType("System.String"), _
                                                              References(9), 2)
            reportVariables.Add(currIOallUsedModulesCalDate)
        Catch
            Dim currIOallUsedModulesCalDate As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "MOD_ALLUSED_CALDATE", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedModulesCalDate)
        End Try

        Try
            Dim currIOallUsedModulesDueDate As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "MOD_ALLUSED_DUEDATE", _
                                                              System.Type.GetType("System.String"), _
                                                              References(10), 2)
            reportVariables.Add(currIOallUsedModulesDueDate)
        Catch
            Dim currIOallUsedModulesDueDate As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "MOD_ALLUSED_DUEDATE", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedModulesDueDate)
        End Try

        Try
            Dim currIOallUsedModulesTrace As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "MOD_ALLUSED_TRACEDOC", _
                                                              System.Type.GetType("System.String"), _
                                                              References(11), 2)
            reportVariables.Add(currIOallUsedModulesTrace)
        Catch
            Dim currIOallUsedModulesTrace As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "MOD_ALLUSED_TRACEDOC", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedModulesTrace)
        End Try

        ' Index 12 feeds MOD_ALLUSED_CALLABORATORY. The calibrator and module blocks have
        ' different lengths, so an index cannot be shifted by a fixed offset between them.
        Try
            Dim currIOallUsedModulesLab As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "MOD_ALLUSED_CALLABORATORY", _
                                                              System.Type.GetType("System.String"), _
                                                              References(12), 2)
            reportVariables.Add(currIOallUsedModulesLab)
        Catch
            Dim currIOallUsedModulesLab As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "MOD_ALLUSED_CALLABORATORY", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedModulesLab)
        End Try

        Try
            Dim currIOallUsedModulesManu As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "MOD_ALLUSED_MANUFACTURER", _
                                                              System.Type.GetType("System.String"), _
                                                              References(13), 2)
            reportVariables.Add(currIOallUsedModulesManu)
        Catch
            Dim currIOallUsedModulesManu As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "MOD_ALLUSED_MANUFACTURER", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedModulesManu)
        End Try

        ' Index 14 feeds MOD_ALLUSED_DOCUMENTLINKXML, the last module detail before the two
        ' interval entries.
        Try
            Dim currIOallUsedModuleDocumentLinkXML As RecordObj = New RecordObj("Calibration.Results", _
                                                              InputOrOutput & "MOD_ALLUSED_DOCUMENTLINKXML", _
                                                              System.Type.GetType("System.String"), _
                                                              References(14), 2)
            reportVariables.Add(currIOallUsedModuleDocumentLinkXML)
        Catch
            Dim currIOallUsedModuleDocumentLinkXML As RecordObj = New RecordObj("Calibration.Results", _
                                                       InputOrOutput & "MOD_ALLUSED_DOCUMENTLINKXML", _
                                                       System.Type.GetType("System.String"), _
                                                       "", 2)
            reportVariables.Add(currIOallUsedModuleDocumentLinkXML)
        End Try

        ' The calibrator calibration interval sits at index 15, after the whole module block
        ' rather than next to the other calibrator entries. The caller must fill References in
        ' this exact positional order.
        Try
            Dim currIOallUsedCalibratorCalInterval As RecordObj = New RecordObj("Calibration.Results", _
                                                          InputOrOutput & "CAL_ALLUSED_CALINTERVAL", _
                                                          System.Type.GetType("System.String"), _
                                                          References(15), 2)
            reportVariables.Add(currIOallUsedCalibratorCalInterval)
        Catch
            Dim currIOallUsedCalibratorCalInterval As RecordObj = New RecordObj("Calibration.Results", _
                                                          InputOrOutput & "CAL_ALLUSED_CALINTERVAL", _
                                                          System.Type.GetType("System.String"), _
                                                          "", 2)
            reportVariables.Add(currIOallUsedCalibratorCalInterval)
        End Try

        ' Index 16 is the module calibration interval. Any item past index 16 in References is
        ' ignored.
        Try
            Dim currIOallUsedModulesCalInterval As RecordObj = New RecordObj("Calibration.Results", _
                                                          InputOrOutput & "MOD_ALLUSED_CALINTERVAL", _
                                                          System.Type.GetType("System.String"), _
                                                          References(16), 2)
            reportVariables.Add(currIOallUsedModulesCalInterval)
        Catch
            Dim currIOallUsedModulesCalInterval As RecordObj = New RecordObj("Calibration.Results", _
                                                          InputOrOutput & "MOD_ALLUSED_CALINTERVAL", _
                                                          System.Type.GetType("System.String"), _
                                                          "", 2)
            reportVariables.Add(currIOallUsedModulesCalInterval)
        End Try

        ' Returns the seventeen entries in block order: calibrator 0–6, module 7–14, then the two
        ' intervals 15–16.
        Return reportVariables
    End Function


End Class
