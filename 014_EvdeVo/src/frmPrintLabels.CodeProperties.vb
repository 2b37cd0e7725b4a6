' Declares public, auto-implemented state for the label-printing form: string codes, units,
' integers, dates, one flag and doubles, mostly grouped by prefix into parallel sets. No property
' validates or transforms its value, so each getter returns exactly what was last assigned, or the
' type's default if nothing was. Because the class is Partial, these members are merged with the
' other declarations of frmPrintLabels at compile time. Any other part that also states a base
' class must name frmBase.
Partial Public Class frmPrintLabels
    Inherits frmBase


    ''' <summary>
    ''' Each auto-property gets a hidden backing field. The String ones start as Nothing, not as an
    ''' empty string, so code that reads them before any assignment must allow for Nothing.
    ''' </summary>
    Public Property CalInputUnit As String
    Public Property CalOutputUnit As String
    ''' <summary>
    ''' Integer properties start at 0, so an unassigned value cannot be told apart from an assigned
    ''' zero.
    ''' </summary>
    Public Property CalReferenceSideOut As Integer

    Public Property CurrentInputUnit As String
    Public Property CurrentOutputUnit As String
    Public Property CurrentReferenceSideOut As Integer

    ''' <summary>
    ''' Both export values are plain strings with no length or format rule. Whatever a caller stores
    ''' here is returned unchanged.
    ''' </summary>
    Public Property ExportVariable1 As String
    Public Property ExportVariable2 As String

    Public Property CLB_ERRORRESOLUTIONCODE As String
    Public Property CLB_ERRORTYPECODE As String

    Public Property CUR_ERRORTYPECODE As String

    Public Property IN_DIOMCODE As String
    Public Property OUT_DIOMCODE As String
    Public Property IN_CATEGORYCODE As String
    Public Property OUT_CATEGORYCODE As String
    Public Property IN_QUANTITYCODE As String
    Public Property OUT_QUANTITYCODE As String
    Public Property IN_PTYPECODE As String
    Public Property OUT_PTYPECODE As String
    Public Property IN_WIRECOUNTCODE As String
    Public Property OUT_WIRECOUNTCODE As String
    Public Property IN_RJMODECODE As String
    Public Property OUT_RJMODECODE As String
    Public Property IN_WAVEFORMCODE As String
    Public Property OUT_WAVEFORMCODE As String
    Public Property IN_EXTWIRECOUNTCODE As String
    Public Property OUT_EXTWIRECOUNTCODE As String
    Public Property IN_CONTACTTYPECODE As String
    Public Property OUT_CONTACTTYPECODE As String

    ''' <summary>
    ''' This CLB_ set repeats each IN_/OUT_ name above with a CLB_ prefix. Both sets have nine
    ''' IN_/OUT_ pairs, eighteen properties each, and the two sets match name for name.
    ''' </summary>
    Public Property CLB_IN_DIOMCODE As String
    Public Property CLB_OUT_DIOMCODE As String
    Public Property CLB_IN_CATEGORYCODE As String
    Public Property CLB_OUT_CATEGORYCODE As String
    Public Property CLB_IN_QUANTITYCODE As String
    Public Property CLB_OUT_QUANTITYCODE As String
    Public Property CLB_IN_PTYPECODE As String
    Public Property CLB_OUT_PTYPECODE As String
    Public Property CLB_IN_WIRECOUNTCODE As String
    Public Property CLB_OUT_WIRECOUNTCODE As String
    Public Property CLB_IN_RJMODECODE As String
    Public Property CLB_OUT_RJMODECODE As String
    Public Property CLB_IN_WAVEFORMCODE As String
    Public Property CLB_OUT_WAVEFORMCODE As String
    Public Property CLB_IN_EXTWIRECOUNTCODE As String
    Public Property CLB_OUT_EXTWIRECOUNTCODE As String
    Public Property CLB_IN_CONTACTTYPECODE As String
    Public Property CLB_OUT_CONTACTTYPECODE As String

    ''' <summary>
    ''' From here on, properties mostly come in CUR_ and CLB_ pairs that share the rest of the name,
    ''' each pair on consecutive lines.
    ''' </summary>
    Public Property CUR_INTERVALUNITCODE As String
    Public Property CLB_INTERVALUNITCODE As String
    Public Property CUR_ACCEPTANCECODE As String
    Public Property CLB_ACCEPTANCECODE As String
    Public Property CUR_LOOPSUPPLYCODE As String
    Public Property CLB_LOOPSUPPLYCODE As String
    Public Property CUR_INPUTLOOPSUPPLYCODE As String
    Public Property CLB_INPUTLOOPSUPPLYCODE As String
    Public Property CUR_REFERENCESIDECODE As String
    Public Property CLB_REFERENCESIDECODE As String
    Public Property CUR_STARTDATEMODECODE As String
    Public Property CLB_STARTDATEMODECODE As String
    Public Property CUR_INTERVALMODECODE As String
    Public Property CLB_INTERVALMODECODE As String
    Public Property CUR_SWSETERRDIRCODE As String
    Public Property CLB_SWSETERRDIRCODE As String
    Public Property CUR_SWRESETERRDIRCODE As String
    Public Property CLB_SWRESETERRDIRCODE As String
    Public Property CUR_DELAYUNITCODE As String
    Public Property CLB_DELAYUNITCODE As String
    Public Property CUR_SCALEECCENTRICITYUNCERTAINTYCODE As String
    Public Property CLB_SCALEECCENTRICITYUNCERTAINTYCODE As String
    Public Property CUR_SCALEACCURACYCLASSCODE As String
    Public Property CLB_SCALEACCURACYCLASSCODE As String
    Public Property CUR_SCALEMASSCODE As String
    Public Property CLB_SCALEMASSCODE As String
    Public Property CUR_SWFINALRAMPDELAYUNITCODE As String
    Public Property CLB_SWFINALRAMPDELAYUNITCODE As String
    Public Property CUR_SWPRESCANPOINTDELAYUNITCODE As String
    Public Property CLB_SWPRESCANPOINTDELAYUNITCODE As String
    Public Property CUR_SWTRAVELTIMEUNITCODE As String
    Public Property CLB_SWTRAVELTIMEUNITCODE As String
    Public Property CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE As String
    Public Property CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE As String
    Public Property CUR_IN_TEMPERATURESCALECODE As String
    Public Property CLB_IN_TEMPERATURESCALECODE As String
    Public Property CUR_OUT_TEMPERATURESCALECODE As String
    Public Property CLB_OUT_TEMPERATURESCALECODE As String
    Public Property CUR_REPEATABILITYFORMULACODE As String
    Public Property CLB_REPEATABILITYFORMULACODE As String
    ''' <summary>
    ''' The suffixes of this pair differ, TRANSFUNCCODE against TRANSFUNCTIONCODE. Code that pairs
    ''' properties by matching the text after the prefix will not find these two together.
    ''' </summary>
    Public Property CUR_TRANSFUNCCODE As String
    Public Property CLB_TRANSFUNCTIONCODE As String
    Public Property CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer
    Public Property CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer
    Public Property CUR_SCAREPACCURACYLIMITRESOL As Integer
    ''' <summary>
    ''' Date properties default to Date.MinValue when never assigned. Nothing here sets or checks
    ''' DateTime.Kind, so the value is kept exactly as assigned.
    ''' </summary>
    Public Property CUR_POS_STATUSUTCTIME As Date
    Public Property CUR_DEV_STATUSUTCTIME As Date
    Public Property CLB_SCAREPACCURACYLIMITRESOL As Integer
    Public Property CLB_SCATHEORETICALMINWEIGHTRESOL As Integer
    Public Property CLB_SCACALCULATEDMINWEIGHTRESOL As Integer
    Public Property CLB_ADDITIONALERRORSTATUSCODE As String
    Public Property CLB_UTCTIME As Date
    Public Property CLB_SIGNUTCTIME As Date
    Public Property CLB_SAVEUTCTIME As Date
    Public Property CLB_LOCKEDUTCTIME As Date
    ''' <summary>
    ''' Starts False when never assigned.
    ''' </summary>
    Public Property CLB_SHOWDATEONLY As Boolean

    ''' <summary>
    ''' Double properties start at 0.0 and enforce no range. Negative, NaN or infinite values are
    ''' stored as given.
    ''' </summary>
    Public Property ConstantErrorLimit As Double
    Public Property RelativeErrorLimit As Double
    Public Property CLB_ConstantErrorLimit As Double
    Public Property CLB_RelativeErrorLimit As Double


End Class
