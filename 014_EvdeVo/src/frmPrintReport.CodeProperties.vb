Partial Public Class frmPrintReport
    Inherits frmBase

#Region "Report Field Properties"
    ''' <summary>
    ''' The members that SetProperties fills from the report fields and that the field definitions
    ''' read, over the fields of the "Report Field Variables" region.
    ''' </summary>
    Public Property ExportVariable1 As String
    ''' <summary>
    ''' ExportVariable1 and ExportVariable2 are auto-implemented, so VB creates hidden backing
    ''' fields named _ExportVariable1 and _ExportVariable2. Declaring a member with either name in
    ''' this class would clash with those fields at compile time. Every property after them wraps an
    ''' explicitly named underscore field instead.
    ''' </summary>
    Public Property ExportVariable2 As String

    ''' <summary>
    ''' Every property from here to the end of the region has the same shape. The getter returns its
    ''' underscore field unchanged, and the setter stores the given value with no check, trim or
    ''' conversion. Nothing, an empty string or an out-of-range number is therefore kept exactly as
    ''' given. Writing _CalInputUnit directly has the same effect as the setter today, but any logic
    ''' later added to a setter would be skipped by such direct writes.
    ''' </summary>
    Public Property CalInputUnit() As String
        Get
            Return _CalInputUnit
        End Get
        Set(ByVal value As String)
            _CalInputUnit = value
        End Set
    End Property

    ''' <summary>
    ''' CalOutputUnit, CalInputUnit and the Current input and output units below are four
    ''' independent fields, so setting one leaves the other three untouched.
    ''' </summary>
    Public Property CalOutputUnit() As String
        Get
            Return _CalOutputUnit
        End Get
        Set(ByVal value As String)
            _CalOutputUnit = value
        End Set
    End Property

    ''' <summary>
    ''' CalReferenceSideOut holds an Integer, while CUR_REFERENCESIDECODE and CLB_REFERENCESIDECODE
    ''' further down hold Strings. They are separate fields, and nothing here converts between them
    ''' or keeps them in step.
    ''' </summary>
    Public Property CalReferenceSideOut() As Integer
        Get
            Return _CalReferenceSideOut
        End Get
        Set(ByVal value As Integer)
            _CalReferenceSideOut = value
        End Set
    End Property

    ''' <summary>
    ''' CurrentInputUnit, CurrentOutputUnit and CurrentReferenceSideOut mirror the three Cal
    ''' properties above with the same types. A type change in one group leaves the other group's
    ''' type as it was, so a reader comparing the two would then compare values of different types.
    ''' </summary>
    Public Property CurrentInputUnit() As String
        Get
            Return _CurrentInputUnit
        End Get
        Set(ByVal value As String)
            _CurrentInputUnit = value
        End Set
    End Property

    Public Property CurrentOutputUnit() As String
        Get
            Return _CurrentOutputUnit
        End Get
        Set(ByVal value As String)
            _CurrentOutputUnit = value
        End Set
    End Property

    Public Property CurrentReferenceSideOut() As Integer
        Get
            Return _CurrentReferenceSideOut
        End Get
        Set(ByVal value As Integer)
            _CurrentReferenceSideOut = value
        End Set
    End Property

    ''' <summary>
    ''' EventClassCode is the only property whose name ends in CODE and whose type is Integer. Every
    ''' other ...CODE property here holds a String, so EventClassCode is compared as a number rather
    ''' than as text.
    ''' </summary>
    Public Property EventClassCode() As Integer
        Get
            Return _EventClassCode
        End Get
        Set(ByVal value As Integer)
            _EventClassCode = value
        End Set
    End Property

    ''' <summary>
    ''' CLB_ERRORRESOLUTIONCODE has no CUR_ counterpart, whereas CLB_ERRORTYPECODE and
    ''' CUR_ERRORTYPECODE below form a pair.
    ''' </summary>
    Public Property CLB_ERRORRESOLUTIONCODE() As String
        Get
            Return _CLB_ERRORRESOLUTIONCODE
        End Get
        Set(ByVal value As String)
            _CLB_ERRORRESOLUTIONCODE = value
        End Set
    End Property

    Public Property CLB_ERRORTYPECODE() As String
        Get
            Return _CLB_ERRORTYPECODE
        End Get
        Set(ByVal value As String)
            _CLB_ERRORTYPECODE = value
        End Set
    End Property

    Public Property CUR_ERRORTYPECODE() As String
        Get
            Return _CUR_ERRORTYPECODE
        End Get
        Set(ByVal value As String)
            _CUR_ERRORTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The unprefixed IN_ and OUT_ properties from here down to OUT_CONTACTTYPECODE form nine
    ''' input/output pairs: DIOM, CATEGORY, QUANTITY, PTYPE, WIRECOUNT, RJMODE, WAVEFORM,
    ''' EXTWIRECOUNT and CONTACTTYPE. The CLB_IN_/CLB_OUT_ block after them repeats the same nine
    ''' names in the same order, so a code added to one block has no partner until it is added to
    ''' the other.
    ''' </summary>
    Public Property IN_DIOMCODE() As String
        Get
            Return _IN_DIOMCODE
        End Get
        Set(ByVal value As String)
            _IN_DIOMCODE = value
        End Set
    End Property

    Public Property OUT_DIOMCODE() As String
        Get
            Return _OUT_DIOMCODE
        End Get
        Set(ByVal value As String)
            _OUT_DIOMCODE = value
        End Set
    End Property

    Public Property IN_CATEGORYCODE() As String
        Get
            Return _IN_CATEGORYCODE
        End Get
        Set(ByVal value As String)
            _IN_CATEGORYCODE = value
        End Set
    End Property

    Public Property OUT_CATEGORYCODE() As String
        Get
            Return _OUT_CATEGORYCODE
        End Get
        Set(ByVal value As String)
            _OUT_CATEGORYCODE = value
        End Set
    End Property

    Public Property IN_QUANTITYCODE() As String
        Get
            Return _IN_QUANTITYCODE
        End Get
        Set(ByVal value As String)
            _IN_QUANTITYCODE = value
        End Set
    End Property

    Public Property OUT_QUANTITYCODE() As String
        Get
            Return _OUT_QUANTITYCODE
        End Get
        Set(ByVal value As String)
            _OUT_QUANTITYCODE = value
        End Set
    End Property

    Public Property IN_PTYPECODE() As String
        Get
            Return _IN_PTYPECODE
        End Get
        Set(ByVal value As String)
            _IN_PTYPECODE = value
        End Set
    End Property

    Public Property OUT_PTYPECODE() As String
        Get
            Return _OUT_PTYPECODE
        End Get
        Set(ByVal value As String)
            _OUT_PTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' IN_WIRECOUNTCODE and IN_EXTWIRECOUNTCODE further down are different fields despite the
    ''' shared WIRECOUNT in their names. Setting one never changes the other.
    ''' </summary>
    Public Property IN_WIRECOUNTCODE() As String
        Get
            Return _IN_WIRECOUNTCODE
        End Get
        Set(ByVal value As String)
            _IN_WIRECOUNTCODE = value
        End Set
    End Property

    Public Property OUT_WIRECOUNTCODE() As String
        Get
            Return _OUT_WIRECOUNTCODE
        End Get
        Set(ByVal value As String)
            _OUT_WIRECOUNTCODE = value
        End Set
    End Property

    Public Property IN_RJMODECODE() As String
        Get
            Return _IN_RJMODECODE
        End Get
        Set(ByVal value As String)
            _IN_RJMODECODE = value
        End Set
    End Property

    Public Property OUT_RJMODECODE() As String
        Get
            Return _OUT_RJMODECODE
        End Get
        Set(ByVal value As String)
            _OUT_RJMODECODE = value
        End Set
    End Property

    Public Property IN_WAVEFORMCODE() As String
        Get
            Return _IN_WAVEFORMCODE
        End Get
        Set(ByVal value As String)
            _IN_WAVEFORMCODE = value
        End Set
    End Property

    Public Property OUT_WAVEFORMCODE() As String
        Get
            Return _OUT_WAVEFORMCODE
        End Get
        Set(ByVal value As String)
            _OUT_WAVEFORMCODE = value
        End Set
    End Property

    Public Property IN_EXTWIRECOUNTCODE() As String
        Get
            Return _IN_EXTWIRECOUNTCODE
        End Get
        Set(ByVal value As String)
            _IN_EXTWIRECOUNTCODE = value
        End Set
    End Property

    Public Property OUT_EXTWIRECOUNTCODE() As String
        Get
            Return _OUT_EXTWIRECOUNTCODE
        End Get
        Set(ByVal value As String)
            _OUT_EXTWIRECOUNTCODE = value
        End Set
    End Property

    Public Property IN_CONTACTTYPECODE() As String
        Get
            Return _IN_CONTACTTYPECODE
        End Get
        Set(ByVal value As String)
            _IN_CONTACTTYPECODE = value
        End Set
    End Property

    Public Property OUT_CONTACTTYPECODE() As String
        Get
            Return _OUT_CONTACTTYPECODE
        End Get
        Set(ByVal value As String)
            _OUT_CONTACTTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' CLB_IN_DIOMCODE starts the CLB_ copy of the nine pairs above, and each CLB_ property has its
    ''' own field. IN_DIOMCODE and CLB_IN_DIOMCODE can therefore hold different strings at the same
    ''' time, and a reader has to name the one it wants.
    ''' </summary>
    Public Property CLB_IN_DIOMCODE() As String
        Get
            Return _CLB_IN_DIOMCODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_DIOMCODE = value
        End Set
    End Property

    Public Property CLB_OUT_DIOMCODE() As String
        Get
            Return _CLB_OUT_DIOMCODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_DIOMCODE = value
        End Set
    End Property

    Public Property CLB_IN_CATEGORYCODE() As String
        Get
            Return _CLB_IN_CATEGORYCODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_CATEGORYCODE = value
        End Set
    End Property

    Public Property CLB_OUT_CATEGORYCODE() As String
        Get
            Return _CLB_OUT_CATEGORYCODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_CATEGORYCODE = value
        End Set
    End Property

    Public Property CLB_IN_QUANTITYCODE() As String
        Get
            Return _CLB_IN_QUANTITYCODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_QUANTITYCODE = value
        End Set
    End Property

    Public Property CLB_OUT_QUANTITYCODE() As String
        Get
            Return _CLB_OUT_QUANTITYCODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_QUANTITYCODE = value
        End Set
    End Property

    Public Property CLB_IN_PTYPECODE() As String
        Get
            Return _CLB_IN_PTYPECODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_PTYPECODE = value
        End Set
    End Property

    Public Property CLB_OUT_PTYPECODE() As String
        Get
            Return _CLB_OUT_PTYPECODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_PTYPECODE = value
        End Set
    End Property

    Public Property CLB_IN_WIRECOUNTCODE() As String
        Get
            Return _CLB_IN_WIRECOUNTCODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_WIRECOUNTCODE = value
        End Set
    End Property

    Public Property CLB_OUT_WIRECOUNTCODE() As String
        Get
            Return _CLB_OUT_WIRECOUNTCODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_WIRECOUNTCODE = value
        End Set
    End Property

    Public Property CLB_IN_RJMODECODE() As String
        Get
            Return _CLB_IN_RJMODECODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_RJMODECODE = value
        End Set
    End Property

    Public Property CLB_OUT_RJMODECODE() As String
        Get
            Return _CLB_OUT_RJMODECODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_RJMODECODE = value
        End Set
    End Property

    Public Property CLB_IN_WAVEFORMCODE() As String
        Get
            Return _CLB_IN_WAVEFORMCODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_WAVEFORMCODE = value
        End Set
    End Property

    Public Property CLB_OUT_WAVEFORMCODE() As String
        Get
            Return _CLB_OUT_WAVEFORMCODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_WAVEFORMCODE = value
        End Set
    End Property

    Public Property CLB_IN_EXTWIRECOUNTCODE() As String
        Get
            Return _CLB_IN_EXTWIRECOUNTCODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_EXTWIRECOUNTCODE = value
        End Set
    End Property

    Public Property CLB_OUT_EXTWIRECOUNTCODE() As String
        Get
            Return _CLB_OUT_EXTWIRECOUNTCODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_EXTWIRECOUNTCODE = value
        End Set
    End Property

    Public Property CLB_IN_CONTACTTYPECODE() As String
        Get
            Return _CLB_IN_CONTACTTYPECODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_CONTACTTYPECODE = value
        End Set
    End Property

    Public Property CLB_OUT_CONTACTTYPECODE() As String
        Get
            Return _CLB_OUT_CONTACTTYPECODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_CONTACTTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' From here on the properties mostly come in CUR_/CLB_ pairs that share a suffix, with the
    ''' CUR_ one first, as with CUR_INTERVALUNITCODE and CLB_INTERVALUNITCODE. The exceptions are
    ''' noted where they occur below.
    ''' </summary>
    Public Property CUR_INTERVALUNITCODE() As String
        Get
            Return _CUR_INTERVALUNITCODE
        End Get
        Set(ByVal value As String)
            _CUR_INTERVALUNITCODE = value
        End Set
    End Property

    Public Property CLB_INTERVALUNITCODE() As String
        Get
            Return _CLB_INTERVALUNITCODE
        End Get
        Set(ByVal value As String)
            _CLB_INTERVALUNITCODE = value
        End Set
    End Property

    Public Property CUR_ACCEPTANCECODE() As String
        Get
            Return _CUR_ACCEPTANCECODE
        End Get
        Set(ByVal value As String)
            _CUR_ACCEPTANCECODE = value
        End Set
    End Property

    Public Property CLB_ACCEPTANCECODE() As String
        Get
            Return _CLB_ACCEPTANCECODE
        End Get
        Set(ByVal value As String)
            _CLB_ACCEPTANCECODE = value
        End Set
    End Property

    Public Property CUR_LOOPSUPPLYCODE() As String
        Get
            Return _CUR_LOOPSUPPLYCODE
        End Get
        Set(ByVal value As String)
            _CUR_LOOPSUPPLYCODE = value
        End Set
    End Property

    Public Property CLB_LOOPSUPPLYCODE() As String
        Get
            Return _CLB_LOOPSUPPLYCODE
        End Get
        Set(ByVal value As String)
            _CLB_LOOPSUPPLYCODE = value
        End Set
    End Property

    Public Property CUR_INPUTLOOPSUPPLYCODE() As String
        Get
            Return _CUR_INPUTLOOPSUPPLYCODE
        End Get
        Set(ByVal value As String)
            _CUR_INPUTLOOPSUPPLYCODE = value
        End Set
    End Property

    Public Property CLB_INPUTLOOPSUPPLYCODE() As String
        Get
            Return _CLB_INPUTLOOPSUPPLYCODE
        End Get
        Set(ByVal value As String)
            _CLB_INPUTLOOPSUPPLYCODE = value
        End Set
    End Property

    Public Property CUR_REFERENCESIDECODE() As String
        Get
            Return _CUR_REFERENCESIDECODE
        End Get
        Set(ByVal value As String)
            _CUR_REFERENCESIDECODE = value
        End Set
    End Property

    Public Property CLB_REFERENCESIDECODE() As String
        Get
            Return _CLB_REFERENCESIDECODE
        End Get
        Set(ByVal value As String)
            _CLB_REFERENCESIDECODE = value
        End Set
    End Property

    Public Property CUR_STARTDATEMODECODE() As String
        Get
            Return _CUR_STARTDATEMODECODE
        End Get
        Set(ByVal value As String)
            _CUR_STARTDATEMODECODE = value
        End Set
    End Property

    Public Property CLB_STARTDATEMODECODE() As String
        Get
            Return _CLB_STARTDATEMODECODE
        End Get
        Set(ByVal value As String)
            _CLB_STARTDATEMODECODE = value
        End Set
    End Property

    Public Property CUR_INTERVALMODECODE() As String
        Get
            Return _CUR_INTERVALMODECODE
        End Get
        Set(ByVal value As String)
            _CUR_INTERVALMODECODE = value
        End Set
    End Property

    Public Property CLB_INTERVALMODECODE() As String
        Get
            Return _CLB_INTERVALMODECODE
        End Get
        Set(ByVal value As String)
            _CLB_INTERVALMODECODE = value
        End Set
    End Property

    Public Property CUR_SWSETERRDIRCODE() As String
        Get
            Return _CUR_SWSETERRDIRCODE
        End Get
        Set(ByVal value As String)
            _CUR_SWSETERRDIRCODE = value
        End Set
    End Property

    Public Property CLB_SWSETERRDIRCODE() As String
        Get
            Return _CLB_SWSETERRDIRCODE
        End Get
        Set(ByVal value As String)
            _CLB_SWSETERRDIRCODE = value
        End Set
    End Property

    Public Property CUR_SWRESETERRDIRCODE() As String
        Get
            Return _CUR_SWRESETERRDIRCODE
        End Get
        Set(ByVal value As String)
            _CUR_SWRESETERRDIRCODE = value
        End Set
    End Property

    Public Property CLB_SWRESETERRDIRCODE() As String
        Get
            Return _CLB_SWRESETERRDIRCODE
        End Get
        Set(ByVal value As String)
            _CLB_SWRESETERRDIRCODE = value
        End Set
    End Property

    Public Property CUR_DELAYUNITCODE() As String
        Get
            Return _CUR_DELAYUNITCODE
        End Get
        Set(ByVal value As String)
            _CUR_DELAYUNITCODE = value
        End Set
    End Property

    Public Property CLB_DELAYUNITCODE() As String
        Get
            Return _CLB_DELAYUNITCODE
        End Get
        Set(ByVal value As String)
            _CLB_DELAYUNITCODE = value
        End Set
    End Property

    Public Property CUR_SCALEECCENTRICITYUNCERTAINTYCODE() As String
        Get
            Return _CUR_SCALEECCENTRICITYUNCERTAINTYCODE
        End Get
        Set(ByVal value As String)
            _CUR_SCALEECCENTRICITYUNCERTAINTYCODE = value
        End Set
    End Property

    Public Property CLB_SCALEECCENTRICITYUNCERTAINTYCODE() As String
        Get
            Return _CLB_SCALEECCENTRICITYUNCERTAINTYCODE
        End Get
        Set(ByVal value As String)
            _CLB_SCALEECCENTRICITYUNCERTAINTYCODE = value
        End Set
    End Property

    Public Property CUR_SCALEACCURACYCLASSCODE() As String
        Get
            Return _CUR_SCALEACCURACYCLASSCODE
        End Get
        Set(ByVal value As String)
            _CUR_SCALEACCURACYCLASSCODE = value
        End Set
    End Property

    Public Property CLB_SCALEACCURACYCLASSCODE() As String
        Get
            Return _CLB_SCALEACCURACYCLASSCODE
        End Get
        Set(ByVal value As String)
            _CLB_SCALEACCURACYCLASSCODE = value
        End Set
    End Property

    Public Property CUR_SCALEMASSCODE() As String
        Get
            Return _CUR_SCALEMASSCODE
        End Get
        Set(ByVal value As String)
            _CUR_SCALEMASSCODE = value
        End Set
    End Property

    Public Property CLB_SCALEMASSCODE() As String
        Get
            Return _CLB_SCALEMASSCODE
        End Get
        Set(ByVal value As String)
            _CLB_SCALEMASSCODE = value
        End Set
    End Property

    ''' <summary>
    ''' CUR_SWFINALRAMPDELAYUNITCODE, CUR_SWPRESCANPOINTDELAYUNITCODE and CUR_SWTRAVELTIMEUNITCODE
    ''' are separate unit codes, each with its own CLB_ partner. None of them is derived from
    ''' CUR_DELAYUNITCODE above.
    ''' </summary>
    Public Property CUR_SWFINALRAMPDELAYUNITCODE() As String
        Get
            Return _CUR_SWFINALRAMPDELAYUNITCODE
        End Get
        Set(ByVal value As String)
            _CUR_SWFINALRAMPDELAYUNITCODE = value
        End Set
    End Property

    Public Property CLB_SWFINALRAMPDELAYUNITCODE() As String
        Get
            Return _CLB_SWFINALRAMPDELAYUNITCODE
        End Get
        Set(ByVal value As String)
            _CLB_SWFINALRAMPDELAYUNITCODE = value
        End Set
    End Property

    Public Property CUR_SWPRESCANPOINTDELAYUNITCODE() As String
        Get
            Return _CUR_SWPRESCANPOINTDELAYUNITCODE
        End Get
        Set(ByVal value As String)
            _CUR_SWPRESCANPOINTDELAYUNITCODE = value
        End Set
    End Property

    Public Property CLB_SWPRESCANPOINTDELAYUNITCODE() As String
        Get
            Return _CLB_SWPRESCANPOINTDELAYUNITCODE
        End Get
        Set(ByVal value As String)
            _CLB_SWPRESCANPOINTDELAYUNITCODE = value
        End Set
    End Property

    Public Property CUR_SWTRAVELTIMEUNITCODE() As String
        Get
            Return _CUR_SWTRAVELTIMEUNITCODE
        End Get
        Set(ByVal value As String)
            _CUR_SWTRAVELTIMEUNITCODE = value
        End Set
    End Property

    Public Property CLB_SWTRAVELTIMEUNITCODE() As String
        Get
            Return _CLB_SWTRAVELTIMEUNITCODE
        End Get
        Set(ByVal value As String)
            _CLB_SWTRAVELTIMEUNITCODE = value
        End Set
    End Property

    Public Property CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE() As String
        Get
            Return _CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE
        End Get
        Set(ByVal value As String)
            _CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE = value
        End Set
    End Property

    Public Property CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE() As String
        Get
            Return _CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE
        End Get
        Set(ByVal value As String)
            _CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The temperature scale codes use the CUR_IN_/CUR_OUT_ and CLB_IN_/CLB_OUT_ prefixes. Unlike
    ''' the DIOM-through-CONTACTTYPE codes, they have no unprefixed IN_ or OUT_ version.
    ''' </summary>
    Public Property CUR_IN_TEMPERATURESCALECODE() As String
        Get
            Return _CUR_IN_TEMPERATURESCALECODE
        End Get
        Set(ByVal value As String)
            _CUR_IN_TEMPERATURESCALECODE = value
        End Set
    End Property

    Public Property CLB_IN_TEMPERATURESCALECODE() As String
        Get
            Return _CLB_IN_TEMPERATURESCALECODE
        End Get
        Set(ByVal value As String)
            _CLB_IN_TEMPERATURESCALECODE = value
        End Set
    End Property

    Public Property CUR_OUT_TEMPERATURESCALECODE() As String
        Get
            Return _CUR_OUT_TEMPERATURESCALECODE
        End Get
        Set(ByVal value As String)
            _CUR_OUT_TEMPERATURESCALECODE = value
        End Set
    End Property

    Public Property CLB_OUT_TEMPERATURESCALECODE() As String
        Get
            Return _CLB_OUT_TEMPERATURESCALECODE
        End Get
        Set(ByVal value As String)
            _CLB_OUT_TEMPERATURESCALECODE = value
        End Set
    End Property

    Public Property CUR_REPEATABILITYFORMULACODE() As String
        Get
            Return _CUR_REPEATABILITYFORMULACODE
        End Get
        Set(ByVal value As String)
            _CUR_REPEATABILITYFORMULACODE = value
        End Set
    End Property

    Public Property CLB_REPEATABILITYFORMULACODE() As String
        Get
            Return _CLB_REPEATABILITYFORMULACODE
        End Get
        Set(ByVal value As String)
            _CLB_REPEATABILITYFORMULACODE = value
        End Set
    End Property

    ''' <summary>
    ''' The suffixes of this pair differ: CUR_TRANSFUNCCODE against CLB_TRANSFUNCTIONCODE. Building
    ''' the CLB_ name by swapping the prefix on the CUR_ name, or searching for one name from the
    ''' other, will not find the partner.
    ''' </summary>
    Public Property CUR_TRANSFUNCCODE() As String
        Get
            Return _CUR_TRANSFUNCCODE
        End Get
        Set(ByVal value As String)
            _CUR_TRANSFUNCCODE = value
        End Set
    End Property

    Public Property CLB_TRANSFUNCTIONCODE() As String
        Get
            Return _CLB_TRANSFUNCTIONCODE
        End Get
        Set(ByVal value As String)
            _CLB_TRANSFUNCTIONCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The ...RESOL properties hold Integers, unlike the String codes around them. With Option
    ''' Strict Off, a fractional value passed in is rounded by VB's half-to-even rule, so 2.5 is
    ''' stored as 2 and 3.5 as 4.
    ''' </summary>
    Public Property CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL() As Integer
        Get
            Return _CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
        End Get
        Set(ByVal value As Integer)
            _CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = value
        End Set
    End Property

    Public Property CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL() As Integer
        Get
            Return _CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
        End Get
        Set(ByVal value As Integer)
            _CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = value
        End Set
    End Property

    Public Property CUR_SCAREPACCURACYLIMITRESOL() As Integer
        Get
            Return _CUR_SCAREPACCURACYLIMITRESOL
        End Get
        Set(ByVal value As Integer)
            _CUR_SCAREPACCURACYLIMITRESOL = value
        End Set
    End Property

    ''' <summary>
    ''' CUR_POS_STATUSUTCTIME and CUR_DEV_STATUSUTCTIME sit between CUR_SCAREPACCURACYLIMITRESOL and
    ''' its CLB_ partner, breaking the pair's adjacency. Date is a value type, so assigning Nothing
    ''' stores Date.MinValue rather than an empty value. The setter keeps the value's Kind and does
    ''' no UTC-to-local conversion, so any conversion for display belongs to the reader.
    ''' </summary>
    Public Property CUR_POS_STATUSUTCTIME() As Date
        Get
            Return _CUR_POS_STATUSUTCTIME
        End Get
        Set(ByVal value As Date)
            _CUR_POS_STATUSUTCTIME = value
        End Set
    End Property

    Public Property CUR_DEV_STATUSUTCTIME() As Date
        Get
            Return _CUR_DEV_STATUSUTCTIME
        End Get
        Set(ByVal value As Date)
            _CUR_DEV_STATUSUTCTIME = value
        End Set
    End Property

    ''' <summary>
    ''' CLB_SCAREPACCURACYLIMITRESOL is the partner of CUR_SCAREPACCURACYLIMITRESOL above the two
    ''' status times. CLB_SCATHEORETICALMINWEIGHTRESOL and CLB_SCACALCULATEDMINWEIGHTRESOL after it
    ''' have no CUR_ versions.
    ''' </summary>
    Public Property CLB_SCAREPACCURACYLIMITRESOL() As Integer
        Get
            Return _CLB_SCAREPACCURACYLIMITRESOL
        End Get
        Set(ByVal value As Integer)
            _CLB_SCAREPACCURACYLIMITRESOL = value
        End Set
    End Property

    Public Property CLB_SCATHEORETICALMINWEIGHTRESOL() As Integer
        Get
            Return _CLB_SCATHEORETICALMINWEIGHTRESOL
        End Get
        Set(ByVal value As Integer)
            _CLB_SCATHEORETICALMINWEIGHTRESOL = value
        End Set
    End Property

    Public Property CLB_SCACALCULATEDMINWEIGHTRESOL() As Integer
        Get
            Return _CLB_SCACALCULATEDMINWEIGHTRESOL
        End Get
        Set(ByVal value As Integer)
            _CLB_SCACALCULATEDMINWEIGHTRESOL = value
        End Set
    End Property

    ''' <summary>
    ''' CLB_ADDITIONALERRORSTATUSCODE exists only with the CLB_ prefix, like CLB_ERRORRESOLUTIONCODE
    ''' near the top.
    ''' </summary>
    Public Property CLB_ADDITIONALERRORSTATUSCODE() As String
        Get
            Return _CLB_ADDITIONALERRORSTATUSCODE
        End Get
        Set(ByVal value As String)
            _CLB_ADDITIONALERRORSTATUSCODE = value
        End Set
    End Property

    ''' <summary>
    ''' A Boolean cannot hold a third not-set state, and assigning Nothing stores False. A reader of
    ''' CLB_USP41REPEATABILITY therefore cannot tell an explicit False from a value never assigned.
    ''' </summary>
    Public Property CLB_USP41REPEATABILITY() As Boolean
        Get
            Return _CLB_USP41REPEATABILITY
        End Get
        Set(ByVal value As Boolean)
            _CLB_USP41REPEATABILITY = value
        End Set
    End Property

    ''' <summary>
    ''' CLB_REPEATTYPE is typed ValtaRa.Constants.RepeatTypes, and the setter accepts any value of
    ''' that type without checking it.
    ''' </summary>
    Public Property CLB_REPEATTYPE() As ValtaRa.Constants.RepeatTypes
        Get
            Return _CLB_REPEATTYPE
        End Get
        Set(ByVal value As ValtaRa.Constants.RepeatTypes)
            _CLB_REPEATTYPE = value
        End Set
    End Property

    ''' <summary>
    ''' CLB_UTCTIME, CLB_SIGNUTCTIME, CLB_SAVEUTCTIME and CLB_LOCKEDUTCTIME are independent fields,
    ''' and setting one never updates another. Any ordering among these times depends entirely on
    ''' what callers assign.
    ''' </summary>
    Public Property CLB_UTCTIME() As Date
        Get
            Return _CLB_UTCTIME
        End Get
        Set(ByVal value As Date)
            _CLB_UTCTIME = value
        End Set
    End Property

    Public Property CLB_SIGNUTCTIME() As Date
        Get
            Return _CLB_SIGNUTCTIME
        End Get
        Set(ByVal value As Date)
            _CLB_SIGNUTCTIME = value
        End Set
    End Property

    Public Property CLB_SAVEUTCTIME() As Date
        Get
            Return _CLB_SAVEUTCTIME
        End Get
        Set(ByVal value As Date)
            _CLB_SAVEUTCTIME = value
        End Set
    End Property

    Public Property CLB_LOCKEDUTCTIME() As Date
        Get
            Return _CLB_LOCKEDUTCTIME
        End Get
        Set(ByVal value As Date)
            _CLB_LOCKEDUTCTIME = value
        End Set
    End Property

    ''' <summary>
    ''' CLB_SHOWDATEONLY sits next to the CLB_ time properties, but none of their getters consult
    ''' it. Any code that drops the time part must read this flag itself.
    ''' </summary>
    Public Property CLB_SHOWDATEONLY() As Boolean
        Get
            Return _CLB_SHOWDATEONLY
        End Get
        Set(ByVal value As Boolean)
            _CLB_SHOWDATEONLY = value
        End Set
    End Property

    ''' <summary>
    ''' ConstantErrorLimit and RelativeErrorLimit carry no prefix, while their partners below carry
    ''' CLB_. These four use mixed case, unlike the upper-case names above. As Doubles they accept
    ''' NaN and the infinities, and the setters keep those values unchanged.
    ''' </summary>
    Public Property ConstantErrorLimit() As Double
        Get
            Return _ConstantErrorLimit
        End Get
        Set(ByVal value As Double)
            _ConstantErrorLimit = value
        End Set
    End Property

    Public Property RelativeErrorLimit() As Double
        Get
            Return _RelativeErrorLimit
        End Get
        Set(ByVal value As Double)
            _RelativeErrorLimit = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB_ limits are stored apart from the unprefixed ones, and no property here combines a
    ''' constant limit with a relative one. Any total limit built from them is worked out by the
    ''' code that reads them.
    ''' </summary>
    Public Property CLB_ConstantErrorLimit() As Double
        Get
            Return _CLB_ConstantErrorLimit
        End Get
        Set(ByVal value As Double)
            _CLB_ConstantErrorLimit = value
        End Set
    End Property

    Public Property CLB_RelativeErrorLimit() As Double
        Get
            Return _CLB_RelativeErrorLimit
        End Get
        Set(ByVal value As Double)
            _CLB_RelativeErrorLimit = value
        End Set
    End Property

#End Region
End Class
