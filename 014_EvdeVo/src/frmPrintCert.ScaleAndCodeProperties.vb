Imports FenlaTec.List
Imports F = QualeRia.Format
Imports ValleRo.Layers.Widgets.FieldFormats
Imports ValleRo.Layers
Imports QualeRia

Partial Public Class frmPrintCert
    Inherits frmBase

    ''' <summary>
    ''' Exposes the stored reading as a Value built from three parts: the raw limit, its own
    ''' resolution, and the rounding mode last copied in DefineProperties.
    ''' </summary>
    Public Property ScaleRejectIfError9 As ValtaRa.Value
        Get
            ' A new Value is built on each read, so changing the returned object does not alter
            ' the stored reading. Assign it back through the setter to keep a change.
            Return New ValtaRa.Value(_ScaleRejectIfError9, _ScaleRejectIfErrorResolution9, _bRoundAwayFromZero)
        End Get
        Set(value As ValtaRa.Value)
            ' Only RawReading is kept, and the resolution and rounding carried by the assigned
            ' Value are dropped. Later reads use _ScaleRejectIfErrorResolution9 and
            ' _bRoundAwayFromZero instead.
            _ScaleRejectIfError9 = value.RawReading
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as ScaleRejectIfError9, paired with _ScaleRejectIfErrorResolution10.
    ''' </summary>
    Public Property ScaleRejectIfError10 As ValtaRa.Value
        Get
            ' Built fresh on each read, so edits to the returned Value are not stored unless
            ' assigned back.
            Return New ValtaRa.Value(_ScaleRejectIfError10, _ScaleRejectIfErrorResolution10, _bRoundAwayFromZero)
        End Get
        Set(value As ValtaRa.Value)
            ' As for ScaleRejectIfError9, only the raw reading is stored. The resolution used on
            ' later reads stays _ScaleRejectIfErrorResolution10.
            _ScaleRejectIfError10 = value.RawReading
        End Set
    End Property

    ''' <summary>
    ''' A plain Boolean pass-through. The getter returns the backing field and the setter overwrites
    ''' it with no check or side effect. This differs from ScaleRejectIfError9, which builds a new
    ''' Value on every read.
    ''' </summary>
    Public Property ScaleServiceError As Boolean
        Get
            ' Repeated reads return the same stored flag, because nothing is recomputed or rounded
            ' on the way out.
            Return _ScaleServiceError
        End Get
        Set(value As Boolean)
            ' False and True are stored the same way. Nothing here raises an event or redraws the
            ' form when the flag changes.
            _ScaleServiceError = value
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern as ScaleServiceError. The flag is independent of RepeatType and
    ''' NumberOfTestPoints, so setting one of them leaves the others as they were.
    ''' </summary>
    Public Property ScaleUSP41Repeatability As Boolean
        Get
            Return _ScaleUSP41Repeatability
        End Get
        Set(value As Boolean)
            ' Stored as given. No other property in this file is derived from this flag.
            _ScaleUSP41Repeatability = value
        End Set
    End Property

    ''' <summary>
    ''' The square brackets only escape the identifier. ScaleDivisions is not a reserved word, so
    ''' callers write it without brackets and it behaves like any other property.
    ''' </summary>
    Public Property [ScaleDivisions] As Integer
        Get
            Return _ScaleDivisions
        End Get
        Set(value As Integer)
            ' Any Integer is kept, including zero or a negative number. Nothing ties this count to
            ' how many of the four VerificationScaleDivision and ActualScaleDivision properties
            ' hold values.
            _ScaleDivisions = value
        End Set
    End Property

    ''' <summary>
    ''' The first of four verification division values. Each one has its own field rather than an
    ''' array slot, so code that walks the divisions must name each property, and a fifth division
    ''' would need new members.
    ''' </summary>
    Public Property VerificationScaleDivision1 As Double
        Get
            Return _VerificationScaleDivision1
        End Get
        Set(value As Double)
            ' Stored exactly as given, including NaN, infinities or negatives. No rounding is
            ' applied, unlike the Value returned by ScaleRejectIfError9.
            _VerificationScaleDivision1 = value
        End Set
    End Property

    ''' <summary>
    ''' The second verification division, with the same storage and the same lack of checks as
    ''' VerificationScaleDivision1.
    ''' </summary>
    Public Property VerificationScaleDivision2 As Double
        Get
            Return _VerificationScaleDivision2
        End Get
        Set(value As Double)
            _VerificationScaleDivision2 = value
        End Set
    End Property

    ''' <summary>
    ''' The third verification division. Setting it does not require the first two to be set.
    ''' </summary>
    Public Property VerificationScaleDivision3 As Double
        Get
            Return _VerificationScaleDivision3
        End Get
        Set(value As Double)
            _VerificationScaleDivision3 = value
        End Set
    End Property

    ''' <summary>
    ''' The fourth and last verification division. Values beyond four have no property here.
    ''' </summary>
    Public Property VerificationScaleDivision4 As Double
        Get
            Return _VerificationScaleDivision4
        End Get
        Set(value As Double)
            _VerificationScaleDivision4 = value
        End Set
    End Property
    ''' <summary>
    ''' The actual division values mirror the verification set one to one by number. The setter does
    ''' not compare an actual value with its verification counterpart, so VerificationScaleDivision1
    ''' = 0.1 and ActualScaleDivision1 = 0.5 are both kept unchanged.
    ''' </summary>
    Public Property ActualScaleDivision1 As Double
        Get
            Return _ActualScaleDivision1
        End Get
        Set(value As Double)
            ' Overwrites the previous value with no history kept.
            _ActualScaleDivision1 = value
        End Set
    End Property

    ''' <summary>
    ''' The second actual division, stored as given like ActualScaleDivision1.
    ''' </summary>
    Public Property ActualScaleDivision2 As Double
        Get
            Return _ActualScaleDivision2
        End Get
        Set(value As Double)
            _ActualScaleDivision2 = value
        End Set
    End Property

    ''' <summary>
    ''' The third actual division, with no check against ScaleDivisions.
    ''' </summary>
    Public Property ActualScaleDivision3 As Double
        Get
            Return _ActualScaleDivision3
        End Get
        Set(value As Double)
            _ActualScaleDivision3 = value
        End Set
    End Property

    ''' <summary>
    ''' The fourth actual division, which ends the set of four.
    ''' </summary>
    Public Property ActualScaleDivision4 As Double
        Get
            Return _ActualScaleDivision4
        End Get
        Set(value As Double)
            _ActualScaleDivision4 = value
        End Set
    End Property
    ''' <summary>
    ''' The range values pair with divisions 1 to 4 only by their names. Nothing here makes the
    ''' ranges ascend, so ScaleDivision2Range may be set below ScaleDivision1Range and both values
    ''' are still kept.
    ''' </summary>
    Public Property ScaleDivision1Range As Double
        Get
            Return _ScaleDivision1Range
        End Get
        Set(value As Double)
            ' Any Double is accepted, including zero, which the setter does not treat as unset.
            _ScaleDivision1Range = value
        End Set
    End Property

    ''' <summary>
    ''' The range for the second division, stored on its own field.
    ''' </summary>
    Public Property ScaleDivision2Range As Double
        Get
            Return _ScaleDivision2Range
        End Get
        Set(value As Double)
            _ScaleDivision2Range = value
        End Set
    End Property

    ''' <summary>
    ''' The range for the third division, set and read without conversion.
    ''' </summary>
    Public Property ScaleDivision3Range As Double
        Get
            Return _ScaleDivision3Range
        End Get
        Set(value As Double)
            _ScaleDivision3Range = value
        End Set
    End Property

    ''' <summary>
    ''' The range for the fourth division. No check links it to ScaleDivisions.
    ''' </summary>
    Public Property ScaleDivision4Range As Double
        Get
            Return _ScaleDivision4Range
        End Get
        Set(value As Double)
            _ScaleDivision4Range = value
        End Set
    End Property
    ''' <summary>
    ''' Bracketed like ScaleDivisions, with no effect on use. The stored count is not checked for
    ''' zero or negatives, so callers that size loops from it must allow for either.
    ''' </summary>
    Public Property [NumberOfTestPoints] As Integer
        Get
            Return _NumberOfTestPoints
        End Get
        Set(value As Integer)
            ' The setter does not relate the count to the four division properties above.
            _NumberOfTestPoints = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a RepeatTypes enum value. A VB enum can carry an integer outside its named members
    ''' when one is cast in, and this setter keeps such a value unchanged.
    ''' </summary>
    Public Property RepeatType As ValtaRa.Constants.RepeatTypes
        Get
            Return _RepeatType
        End Get
        Set(value As ValtaRa.Constants.RepeatTypes)
            ' No conversion or lookup happens. The getter returns exactly what was last assigned.
            _RepeatType = value
        End Set
    End Property

    ''' <summary>
    ''' Export strings are stored by reference as given. Nothing stays Nothing rather than becoming
    ''' an empty string, so a reader must allow for Nothing once it has been assigned.
    ''' </summary>
    Public Property ExportVariable1 As String
        Get
            Return _ExportVariable1
        End Get
        Set(value As String)
            _ExportVariable1 = value
        End Set
    End Property

    ''' <summary>
    ''' A second export string, independent of ExportVariable1. Setting one never touches the other.
    ''' </summary>
    Public Property ExportVariable2 As String
        Get
            Return _ExportVariable2
        End Get
        Set(value As String)
            _ExportVariable2 = value
        End Set
    End Property

    ''' <summary>
    ''' An error resolution code for the CLB side. Like every code property below, the setter keeps
    ''' the exact text with no trimming or case change, so "A", "a" and " A" count as three
    ''' different codes in any ordinal comparison.
    ''' </summary>
    Public Property CLB_ERRORRESOLUTIONCODE As String
        Get
            Return _CLB_ERRORRESOLUTIONCODE
        End Get
        Set(value As String)
            _CLB_ERRORRESOLUTIONCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB error type code. It is stored apart from CUR_ERRORTYPECODE.
    ''' </summary>
    Public Property CLB_ERRORTYPECODE As String
        Get
            Return _CLB_ERRORTYPECODE
        End Get
        Set(value As String)
            _CLB_ERRORTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' CUR_ERRORTYPECODE has a CLB_ERRORTYPECODE counterpart, but the two use separate fields.
    ''' Setting one never copies its value into the other.
    ''' </summary>
    Public Property CUR_ERRORTYPECODE As String
        Get
            Return _CUR_ERRORTYPECODE
        End Get
        Set(value As String)
            _CUR_ERRORTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The IN_ and OUT_ code properties come in pairs, each with its own field. Assigning an IN_
    ''' code leaves its OUT_ partner untouched, so both must be set when both sides apply.
    ''' </summary>
    Public Property IN_DIOMCODE As String
        Get
            Return _IN_DIOMCODE
        End Get
        Set(value As String)
            _IN_DIOMCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The output half of the DIOM pair, stored apart from IN_DIOMCODE.
    ''' </summary>
    Public Property OUT_DIOMCODE As String
        Get
            Return _OUT_DIOMCODE
        End Get
        Set(value As String)
            _OUT_DIOMCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The input category code. An empty string and Nothing are kept as distinct values.
    ''' </summary>
    Public Property IN_CATEGORYCODE As String
        Get
            Return _IN_CATEGORYCODE
        End Get
        Set(value As String)
            _IN_CATEGORYCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The output category code. Its value is independent of IN_CATEGORYCODE.
    ''' </summary>
    Public Property OUT_CATEGORYCODE As String
        Get
            Return _OUT_CATEGORYCODE
        End Get
        Set(value As String)
            _OUT_CATEGORYCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The input quantity code, stored without validation against any list of codes.
    ''' </summary>
    Public Property IN_QUANTITYCODE As String
        Get
            Return _IN_QUANTITYCODE
        End Get
        Set(value As String)
            _IN_QUANTITYCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The output quantity code, paired with IN_QUANTITYCODE only by name.
    ''' </summary>
    Public Property OUT_QUANTITYCODE As String
        Get
            Return _OUT_QUANTITYCODE
        End Get
        Set(value As String)
            _OUT_QUANTITYCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The input PTYPE code. It is kept as given.
    ''' </summary>
    Public Property IN_PTYPECODE As String
        Get
            Return _IN_PTYPECODE
        End Get
        Set(value As String)
            _IN_PTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The output PTYPE code, with no link to the input side.
    ''' </summary>
    Public Property OUT_PTYPECODE As String
        Get
            Return _OUT_PTYPECODE
        End Get
        Set(value As String)
            _OUT_PTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The input wire count code is held as text, not as a number, so "4" and "04" are different
    ''' values.
    ''' </summary>
    Public Property IN_WIRECOUNTCODE As String
        Get
            Return _IN_WIRECOUNTCODE
        End Get
        Set(value As String)
            _IN_WIRECOUNTCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The output wire count code, also held as text.
    ''' </summary>
    Public Property OUT_WIRECOUNTCODE As String
        Get
            Return _OUT_WIRECOUNTCODE
        End Get
        Set(value As String)
            _OUT_WIRECOUNTCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The input RJMODE code, stored verbatim.
    ''' </summary>
    Public Property IN_RJMODECODE As String
        Get
            Return _IN_RJMODECODE
        End Get
        Set(value As String)
            _IN_RJMODECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The output RJMODE code, stored verbatim.
    ''' </summary>
    Public Property OUT_RJMODECODE As String
        Get
            Return _OUT_RJMODECODE
        End Get
        Set(value As String)
            _OUT_RJMODECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The input waveform code. No check against the output waveform is made.
    ''' </summary>
    Public Property IN_WAVEFORMCODE As String
        Get
            Return _IN_WAVEFORMCODE
        End Get
        Set(value As String)
            _IN_WAVEFORMCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The output waveform code.
    ''' </summary>
    Public Property OUT_WAVEFORMCODE As String
        Get
            Return _OUT_WAVEFORMCODE
        End Get
        Set(value As String)
            _OUT_WAVEFORMCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The input extended wire count code, separate from IN_WIRECOUNTCODE. Setting one does not
    ''' change the other.
    ''' </summary>
    Public Property IN_EXTWIRECOUNTCODE As String
        Get
            Return _IN_EXTWIRECOUNTCODE
        End Get
        Set(value As String)
            _IN_EXTWIRECOUNTCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The output extended wire count code.
    ''' </summary>
    Public Property OUT_EXTWIRECOUNTCODE As String
        Get
            Return _OUT_EXTWIRECOUNTCODE
        End Get
        Set(value As String)
            _OUT_EXTWIRECOUNTCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The input contact type code, stored as given.
    ''' </summary>
    Public Property IN_CONTACTTYPECODE As String
        Get
            Return _IN_CONTACTTYPECODE
        End Get
        Set(value As String)
            _IN_CONTACTTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The output contact type code. It closes the uncalibrated IN_ and OUT_ set.
    ''' </summary>
    Public Property OUT_CONTACTTYPECODE As String
        Get
            Return _OUT_CONTACTTYPECODE
        End Get
        Set(value As String)
            _OUT_CONTACTTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB_IN_ and CLB_OUT_ set repeats the IN_ and OUT_ names with a prefix, but it uses its
    ''' own fields. IN_DIOMCODE and CLB_IN_DIOMCODE can hold different codes at the same time.
    ''' </summary>
    Public Property CLB_IN_DIOMCODE As String
        Get
            Return _CLB_IN_DIOMCODE
        End Get
        Set(value As String)
            _CLB_IN_DIOMCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB output DIOM code, independent of OUT_DIOMCODE.
    ''' </summary>
    Public Property CLB_OUT_DIOMCODE As String
        Get
            Return _CLB_OUT_DIOMCODE
        End Get
        Set(value As String)
            _CLB_OUT_DIOMCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB input category code.
    ''' </summary>
    Public Property CLB_IN_CATEGORYCODE As String
        Get
            Return _CLB_IN_CATEGORYCODE
        End Get
        Set(value As String)
            _CLB_IN_CATEGORYCODE = value
        End Set
    End Property

    Public Property CLB_OUT_CATEGORYCODE As String
        Get
            Return _CLB_OUT_CATEGORYCODE
        End Get
        Set(value As String)
            _CLB_OUT_CATEGORYCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB input quantity code, stored as text.
    ''' </summary>
    Public Property CLB_IN_QUANTITYCODE As String
        Get
            Return _CLB_IN_QUANTITYCODE
        End Get
        Set(value As String)
            _CLB_IN_QUANTITYCODE = value
        End Set
    End Property

    Public Property CLB_OUT_QUANTITYCODE As String
        Get
            Return _CLB_OUT_QUANTITYCODE
        End Get
        Set(value As String)
            _CLB_OUT_QUANTITYCODE = value
        End Set
    End Property

    Public Property CLB_IN_PTYPECODE As String
        Get
            Return _CLB_IN_PTYPECODE
        End Get
        Set(value As String)
            _CLB_IN_PTYPECODE = value
        End Set
    End Property

    Public Property CLB_OUT_PTYPECODE As String
        Get
            Return _CLB_OUT_PTYPECODE
        End Get
        Set(value As String)
            _CLB_OUT_PTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB input wire count code, held as text like IN_WIRECOUNTCODE.
    ''' </summary>
    Public Property CLB_IN_WIRECOUNTCODE As String
        Get
            Return _CLB_IN_WIRECOUNTCODE
        End Get
        Set(value As String)
            _CLB_IN_WIRECOUNTCODE = value
        End Set
    End Property

    Public Property CLB_OUT_WIRECOUNTCODE As String
        Get
            Return _CLB_OUT_WIRECOUNTCODE
        End Get
        Set(value As String)
            _CLB_OUT_WIRECOUNTCODE = value
        End Set
    End Property

    Public Property CLB_IN_RJMODECODE As String
        Get
            Return _CLB_IN_RJMODECODE
        End Get
        Set(value As String)
            _CLB_IN_RJMODECODE = value
        End Set
    End Property

    Public Property CLB_OUT_RJMODECODE As String
        Get
            Return _CLB_OUT_RJMODECODE
        End Get
        Set(value As String)
            _CLB_OUT_RJMODECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB input waveform code.
    ''' </summary>
    Public Property CLB_IN_WAVEFORMCODE As String
        Get
            Return _CLB_IN_WAVEFORMCODE
        End Get
        Set(value As String)
            _CLB_IN_WAVEFORMCODE = value
        End Set
    End Property

    Public Property CLB_OUT_WAVEFORMCODE As String
        Get
            Return _CLB_OUT_WAVEFORMCODE
        End Get
        Set(value As String)
            _CLB_OUT_WAVEFORMCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB input extended wire count code.
    ''' </summary>
    Public Property CLB_IN_EXTWIRECOUNTCODE As String
        Get
            Return _CLB_IN_EXTWIRECOUNTCODE
        End Get
        Set(value As String)
            _CLB_IN_EXTWIRECOUNTCODE = value
        End Set
    End Property

    Public Property CLB_OUT_EXTWIRECOUNTCODE As String
        Get
            Return _CLB_OUT_EXTWIRECOUNTCODE
        End Get
        Set(value As String)
            _CLB_OUT_EXTWIRECOUNTCODE = value
        End Set
    End Property

    Public Property CLB_IN_CONTACTTYPECODE As String
        Get
            Return _CLB_IN_CONTACTTYPECODE
        End Get
        Set(value As String)
            _CLB_IN_CONTACTTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB output contact type code. It ends the CLB_IN_ and CLB_OUT_ set.
    ''' </summary>
    Public Property CLB_OUT_CONTACTTYPECODE As String
        Get
            Return _CLB_OUT_CONTACTTYPECODE
        End Get
        Set(value As String)
            _CLB_OUT_CONTACTTYPECODE = value
        End Set
    End Property

    ''' <summary>
    ''' From here on the properties come mostly as CUR_ and CLB_ pairs with matching suffixes. Each
    ''' one has its own field and nothing keeps the two in step.
    ''' </summary>
    Public Property CUR_INTERVALUNITCODE As String
        Get
            Return _CUR_INTERVALUNITCODE
        End Get
        Set(value As String)
            _CUR_INTERVALUNITCODE = value
        End Set
    End Property

    Public Property CLB_INTERVALUNITCODE As String
        Get
            Return _CLB_INTERVALUNITCODE
        End Get
        Set(value As String)
            _CLB_INTERVALUNITCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The CUR acceptance code, which can differ from CLB_ACCEPTANCECODE.
    ''' </summary>
    Public Property CUR_ACCEPTANCECODE As String
        Get
            Return _CUR_ACCEPTANCECODE
        End Get
        Set(value As String)
            _CUR_ACCEPTANCECODE = value
        End Set
    End Property

    Public Property CLB_ACCEPTANCECODE As String
        Get
            Return _CLB_ACCEPTANCECODE
        End Get
        Set(value As String)
            _CLB_ACCEPTANCECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The loop supply codes for CUR and CLB, followed by a separate input loop supply pair.
    ''' </summary>
    Public Property CUR_LOOPSUPPLYCODE As String
        Get
            Return _CUR_LOOPSUPPLYCODE
        End Get
        Set(value As String)
            _CUR_LOOPSUPPLYCODE = value
        End Set
    End Property

    Public Property CLB_LOOPSUPPLYCODE As String
        Get
            Return _CLB_LOOPSUPPLYCODE
        End Get
        Set(value As String)
            _CLB_LOOPSUPPLYCODE = value
        End Set
    End Property

    ''' <summary>
    ''' Distinct from CUR_LOOPSUPPLYCODE. Setting one leaves the other as it was.
    ''' </summary>
    Public Property CUR_INPUTLOOPSUPPLYCODE As String
        Get
            Return _CUR_INPUTLOOPSUPPLYCODE
        End Get
        Set(value As String)
            _CUR_INPUTLOOPSUPPLYCODE = value
        End Set
    End Property

    Public Property CLB_INPUTLOOPSUPPLYCODE As String
        Get
            Return _CLB_INPUTLOOPSUPPLYCODE
        End Get
        Set(value As String)
            _CLB_INPUTLOOPSUPPLYCODE = value
        End Set
    End Property

    Public Property CUR_REFERENCESIDECODE As String
        Get
            Return _CUR_REFERENCESIDECODE
        End Get
        Set(value As String)
            _CUR_REFERENCESIDECODE = value
        End Set
    End Property

    Public Property CLB_REFERENCESIDECODE As String
        Get
            Return _CLB_REFERENCESIDECODE
        End Get
        Set(value As String)
            _CLB_REFERENCESIDECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The start date mode is held as a code string, not as a Date.
    ''' </summary>
    Public Property CUR_STARTDATEMODECODE As String
        Get
            Return _CUR_STARTDATEMODECODE
        End Get
        Set(value As String)
            _CUR_STARTDATEMODECODE = value
        End Set
    End Property

    Public Property CLB_STARTDATEMODECODE As String
        Get
            Return _CLB_STARTDATEMODECODE
        End Get
        Set(value As String)
            _CLB_STARTDATEMODECODE = value
        End Set
    End Property

    Public Property CUR_INTERVALMODECODE As String
        Get
            Return _CUR_INTERVALMODECODE
        End Get
        Set(value As String)
            _CUR_INTERVALMODECODE = value
        End Set
    End Property

    Public Property CLB_INTERVALMODECODE As String
        Get
            Return _CLB_INTERVALMODECODE
        End Get
        Set(value As String)
            _CLB_INTERVALMODECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The set and reset error direction codes each have their own CUR and CLB fields, four in all.
    ''' </summary>
    Public Property CUR_SWSETERRDIRCODE As String
        Get
            Return _CUR_SWSETERRDIRCODE
        End Get
        Set(value As String)
            _CUR_SWSETERRDIRCODE = value
        End Set
    End Property

    Public Property CLB_SWSETERRDIRCODE As String
        Get
            Return _CLB_SWSETERRDIRCODE
        End Get
        Set(value As String)
            _CLB_SWSETERRDIRCODE = value
        End Set
    End Property

    Public Property CUR_SWRESETERRDIRCODE As String
        Get
            Return _CUR_SWRESETERRDIRCODE
        End Get
        Set(value As String)
            _CUR_SWRESETERRDIRCODE = value
        End Set
    End Property

    Public Property CLB_SWRESETERRDIRCODE As String
        Get
            Return _CLB_SWRESETERRDIRCODE
        End Get
        Set(value As String)
            _CLB_SWRESETERRDIRCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The delay unit is a code string. Nothing converts between units when it changes.
    ''' </summary>
    Public Property CUR_DELAYUNITCODE As String
        Get
            Return _CUR_DELAYUNITCODE
        End Get
        Set(value As String)
            _CUR_DELAYUNITCODE = value
        End Set
    End Property

    Public Property CLB_DELAYUNITCODE As String
        Get
            Return _CLB_DELAYUNITCODE
        End Get
        Set(value As String)
            _CLB_DELAYUNITCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The uncertainty and accuracy class values are held as code strings rather than numbers.
    ''' </summary>
    Public Property CUR_SCALEECCENTRICITYUNCERTAINTYCODE As String
        Get
            Return _CUR_SCALEECCENTRICITYUNCERTAINTYCODE
        End Get
        Set(value As String)
            _CUR_SCALEECCENTRICITYUNCERTAINTYCODE = value
        End Set
    End Property

    Public Property CLB_SCALEECCENTRICITYUNCERTAINTYCODE As String
        Get
            Return _CLB_SCALEECCENTRICITYUNCERTAINTYCODE
        End Get
        Set(value As String)
            _CLB_SCALEECCENTRICITYUNCERTAINTYCODE = value
        End Set
    End Property

    Public Property CUR_SCALEACCURACYCLASSCODE As String
        Get
            Return _CUR_SCALEACCURACYCLASSCODE
        End Get
        Set(value As String)
            _CUR_SCALEACCURACYCLASSCODE = value
        End Set
    End Property

    Public Property CLB_SCALEACCURACYCLASSCODE As String
        Get
            Return _CLB_SCALEACCURACYCLASSCODE
        End Get
        Set(value As String)
            _CLB_SCALEACCURACYCLASSCODE = value
        End Set
    End Property

    Public Property CUR_SCALEMASSCODE As String
        Get
            Return _CUR_SCALEMASSCODE
        End Get
        Set(value As String)
            _CUR_SCALEMASSCODE = value
        End Set
    End Property

    Public Property CLB_SCALEMASSCODE As String
        Get
            Return _CLB_SCALEMASSCODE
        End Get
        Set(value As String)
            _CLB_SCALEMASSCODE = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other UNITCODE properties, these hold only a unit code. No stored duration is
    ''' rescaled when a unit code is assigned.
    ''' </summary>
    Public Property CUR_SWFINALRAMPDELAYUNITCODE As String
        Get
            Return _CUR_SWFINALRAMPDELAYUNITCODE
        End Get
        Set(value As String)
            _CUR_SWFINALRAMPDELAYUNITCODE = value
        End Set
    End Property

    Public Property CLB_SWFINALRAMPDELAYUNITCODE As String
        Get
            Return _CLB_SWFINALRAMPDELAYUNITCODE
        End Get
        Set(value As String)
            _CLB_SWFINALRAMPDELAYUNITCODE = value
        End Set
    End Property

    Public Property CUR_SWPRESCANPOINTDELAYUNITCODE As String
        Get
            Return _CUR_SWPRESCANPOINTDELAYUNITCODE
        End Get
        Set(value As String)
            _CUR_SWPRESCANPOINTDELAYUNITCODE = value
        End Set
    End Property

    Public Property CLB_SWPRESCANPOINTDELAYUNITCODE As String
        Get
            Return _CLB_SWPRESCANPOINTDELAYUNITCODE
        End Get
        Set(value As String)
            _CLB_SWPRESCANPOINTDELAYUNITCODE = value
        End Set
    End Property

    Public Property CUR_SWTRAVELTIMEUNITCODE As String
        Get
            Return _CUR_SWTRAVELTIMEUNITCODE
        End Get
        Set(value As String)
            _CUR_SWTRAVELTIMEUNITCODE = value
        End Set
    End Property

    Public Property CLB_SWTRAVELTIMEUNITCODE As String
        Get
            Return _CLB_SWTRAVELTIMEUNITCODE
        End Get
        Set(value As String)
            _CLB_SWTRAVELTIMEUNITCODE = value
        End Set
    End Property

    Public Property CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE As String
        Get
            Return _CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE
        End Get
        Set(value As String)
            _CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE = value
        End Set
    End Property

    Public Property CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE As String
        Get
            Return _CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE
        End Get
        Set(value As String)
            _CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The temperature scale codes split into IN and OUT for each of CUR and CLB, giving four
    ''' independent fields.
    ''' </summary>
    Public Property CUR_IN_TEMPERATURESCALECODE As String
        Get
            Return _CUR_IN_TEMPERATURESCALECODE
        End Get
        Set(value As String)
            _CUR_IN_TEMPERATURESCALECODE = value
        End Set
    End Property

    Public Property CLB_IN_TEMPERATURESCALECODE As String
        Get
            Return _CLB_IN_TEMPERATURESCALECODE
        End Get
        Set(value As String)
            _CLB_IN_TEMPERATURESCALECODE = value
        End Set
    End Property

    Public Property CUR_OUT_TEMPERATURESCALECODE As String
        Get
            Return _CUR_OUT_TEMPERATURESCALECODE
        End Get
        Set(value As String)
            _CUR_OUT_TEMPERATURESCALECODE = value
        End Set
    End Property

    Public Property CLB_OUT_TEMPERATURESCALECODE As String
        Get
            Return _CLB_OUT_TEMPERATURESCALECODE
        End Get
        Set(value As String)
            _CLB_OUT_TEMPERATURESCALECODE = value
        End Set
    End Property

    ''' <summary>
    ''' The repeatability formula is held as a code string. Nothing evaluates it here.
    ''' </summary>
    Public Property CUR_REPEATABILITYFORMULACODE As String
        Get
            Return _CUR_REPEATABILITYFORMULACODE
        End Get
        Set(value As String)
            _CUR_REPEATABILITYFORMULACODE = value
        End Set
    End Property

    Public Property CLB_REPEATABILITYFORMULACODE As String
        Get
            Return _CLB_REPEATABILITYFORMULACODE
        End Get
        Set(value As String)
            _CLB_REPEATABILITYFORMULACODE = value
        End Set
    End Property

    ''' <summary>
    ''' The counterpart of CUR_TRANSFUNCCODE is spelled CLB_TRANSFUNCTIONCODE. Because the suffixes
    ''' differ, a search or a string key built from one name will not find the other.
    ''' </summary>
    Public Property CUR_TRANSFUNCCODE As String
        Get
            Return _CUR_TRANSFUNCCODE
        End Get
        Set(value As String)
            _CUR_TRANSFUNCCODE = value
        End Set
    End Property

    ''' <summary>
    ''' Stored apart from CUR_TRANSFUNCCODE, like every other CUR and CLB pair.
    ''' </summary>
    Public Property CLB_TRANSFUNCTIONCODE As String
        Get
            Return _CLB_TRANSFUNCTIONCODE
        End Get
        Set(value As String)
            _CLB_TRANSFUNCTIONCODE = value
        End Set
    End Property

    ''' <summary>
    ''' The RESOL properties are Integers, unlike the code properties around them. A zero or
    ''' negative value passes through unchecked.
    ''' </summary>
    Public Property CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer
        Get
            Return _CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
        End Get
        Set(value As Integer)
            _CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB counterpart, stored apart from the CUR value.
    ''' </summary>
    Public Property CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer
        Get
            Return _CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
        End Get
        Set(value As Integer)
            _CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = value
        End Set
    End Property

    ''' <summary>
    ''' The CUR repeatability accuracy limit resolution. Its CLB partner appears further down, after
    ''' the two Date properties.
    ''' </summary>
    Public Property CUR_SCAREPACCURACYLIMITRESOL As Integer
        Get
            Return _CUR_SCAREPACCURACYLIMITRESOL
        End Get
        Set(value As Integer)
            _CUR_SCAREPACCURACYLIMITRESOL = value
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so assigning Nothing stores the default Date, midnight on 1 January of
    ''' year 1, rather than a null. The setter does not convert to UTC, so the Kind of the assigned
    ''' value is kept.
    ''' </summary>
    Public Property CUR_POS_STATUSUTCTIME As Date
        Get
            Return _CUR_POS_STATUSUTCTIME
        End Get
        Set(value As Date)
            _CUR_POS_STATUSUTCTIME = value
        End Set
    End Property

    ''' <summary>
    ''' The same Date handling as CUR_POS_STATUSUTCTIME, on its own field.
    ''' </summary>
    Public Property CUR_DEV_STATUSUTCTIME As Date
        Get
            Return _CUR_DEV_STATUSUTCTIME
        End Get
        Set(value As Date)
            _CUR_DEV_STATUSUTCTIME = value
        End Set
    End Property

    ''' <summary>
    ''' Declared after the two status Dates, but it pairs with CUR_SCAREPACCURACYLIMITRESOL.
    ''' </summary>
    Public Property CLB_SCAREPACCURACYLIMITRESOL As Integer
        Get
            Return _CLB_SCAREPACCURACYLIMITRESOL
        End Get
        Set(value As Integer)
            _CLB_SCAREPACCURACYLIMITRESOL = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer resolution that has no CUR counterpart in this file.
    ''' </summary>
    Public Property CLB_SCATHEORETICALMINWEIGHTRESOL As Integer
        Get
            Return _CLB_SCATHEORETICALMINWEIGHTRESOL
        End Get
        Set(value As Integer)
            _CLB_SCATHEORETICALMINWEIGHTRESOL = value
        End Set
    End Property

    ''' <summary>
    ''' Stored apart from CLB_SCATHEORETICALMINWEIGHTRESOL. No arithmetic links the two.
    ''' </summary>
    Public Property CLB_SCACALCULATEDMINWEIGHTRESOL As Integer
        Get
            Return _CLB_SCACALCULATEDMINWEIGHTRESOL
        End Get
        Set(value As Integer)
            _CLB_SCACALCULATEDMINWEIGHTRESOL = value
        End Set
    End Property

    ''' <summary>
    ''' The additional error status code, kept as given text.
    ''' </summary>
    Public Property CLB_ADDITIONALERRORSTATUSCODE As String
        Get
            Return _CLB_ADDITIONALERRORSTATUSCODE
        End Get
        Set(value As String)
            _CLB_ADDITIONALERRORSTATUSCODE = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other UTC-named Dates, no time zone conversion takes place. A local 14:00 assigned
    ''' here reads back as the same local 14:00.
    ''' </summary>
    Public Property CLB_UTCTIME As Date
        Get
            Return _CLB_UTCTIME
        End Get
        Set(value As Date)
            _CLB_UTCTIME = value
        End Set
    End Property

    ''' <summary>
    ''' The sign time is stored unchanged. No order against CLB_UTCTIME is enforced.
    ''' </summary>
    Public Property CLB_SIGNUTCTIME As Date
        Get
            Return _CLB_SIGNUTCTIME
        End Get
        Set(value As Date)
            _CLB_SIGNUTCTIME = value
        End Set
    End Property

    ''' <summary>
    ''' The save time is stored unchanged. It can be earlier than the sign time.
    ''' </summary>
    Public Property CLB_SAVEUTCTIME As Date
        Get
            Return _CLB_SAVEUTCTIME
        End Get
        Set(value As Date)
            _CLB_SAVEUTCTIME = value
        End Set
    End Property

    ''' <summary>
    ''' The lock time follows the same rules as the other CLB Dates.
    ''' </summary>
    Public Property CLB_LOCKEDUTCTIME As Date
        Get
            Return _CLB_LOCKEDUTCTIME
        End Get
        Set(value As Date)
            _CLB_LOCKEDUTCTIME = value
        End Set
    End Property

    ''' <summary>
    ''' The flag is only stored. The Date properties above return full values whatever it holds.
    ''' </summary>
    Public Property CLB_SHOWDATEONLY As Boolean
        Get
            Return _CLB_SHOWDATEONLY
        End Get
        Set(value As Boolean)
            _CLB_SHOWDATEONLY = value
        End Set
    End Property

    ''' <summary>
    ''' Passes every loaded certificate variable to SetProperties under a "Table.Field" key. The
    ''' variables are loaded once and reused on later calls, except when EventClassCode is 3, which
    ''' reloads them on every call.
    ''' </summary>
    Private Sub DefineProperties()
        ' Assigned in both the Try and the Catch below, so it always holds an item by the time
        ' GetCertificateVariables may receive it.
        Dim item As CarrierItem
        ' A placeholder item built from a zeroed Result, so GetCertificateVariables always
        ' receives a CarrierItem even when no real item can be read.
        Dim dummyResult As New ValleRo.RenleRo.Result("", 0, 0, 0, 0, 0, False)
        ' Built on every call, even when the read of _en.Current succeeds and the placeholder goes
        ' unused.
        Dim dummyItem As New CarrierItem(dummyResult)
        ' Only the read of the current element is guarded here. An exception from
        ' GetCertificateVariables further down is not caught by this method and reaches its
        ' caller.
        Try
            ' Current throws when the enumerator is before the first or past the last element, and
            ' the cast throws if the element is not a CarrierItem. A Nothing _en also lands in the
            ' Catch. Each of these cases falls back to the placeholder item instead of ending the
            ' call.
            item = CType(_en.Current, CarrierItem)
        Catch ex As Exception
            ' The exception is discarded without logging. A caller therefore cannot tell whether
            ' the placeholder or a real item was used.
            item = dummyItem
        End Try
        ' Or, not OrElse, so EventClassCode is read even when variablesArray is Nothing, with the
        ' same outcome either way. The loading must come before the loop below, which enumerates
        ' variablesArray directly.
        If variablesArray Is Nothing Or EventClassCode = ValtaRa.Constants.EventClasses.SCALE_CALIBRATION Then GetCertificateVariables(item, False)
        ' Refreshed on every call before any property is set. The Value objects returned by
        ' ScaleRejectIfError9 and ScaleRejectIfError10 then follow the current global rounding
        ' setting rather than one captured on an earlier call.
        _bRoundAwayFromZero = ValtaRa.Value.UseAwayFromZeroRounding
        ' One builder serves all keys. Resetting Length to 0 for each variable empties it without
        ' allocating a new builder.
        Dim sb As New System.Text.StringBuilder()
        ' Declared outside the loop and reused as its control variable, so after the loop it still
        ' refers to the last element processed.
        Dim variable As ValleRo.BxData.RecordObj
        ' Runs over whatever GetCertificateVariables left in variablesArray, or over the array
        ' kept from an earlier call. An empty array makes no SetProperties calls, though
        ' _bRoundAwayFromZero has already been refreshed.
        For Each variable In variablesArray
            ' Any exception while building the key or inside SetProperties is swallowed. One
            ' failing variable is skipped without notice and the remaining variables are still
            ' passed on.
            Try
                ' Without this reset the keys would pile up. After Table "A", Field "B", the next
                ' variable with Table "C", Field "D" would give "A.BC.D" instead of "C.D".
                sb.Length = 0
                ' StringBuilder.Append adds no text for a Nothing string, so Table Nothing with
                ' Field "B" gives the key ".B".
                sb.Append(variable.Table)
                ' The dot is the only separator. A Table of "A.X" with Field "B" gives "A.X.B",
                ' the same key as Table "A" with Field "X.B".
                sb.Append(".")
                ' An empty Field still leaves the dot, so Table "A" with Field "" gives "A.".
                sb.Append(variable.Field)
                ' The key is Table, a dot, then Field, with no trimming or case change. For
                ' example, Table "A" and Field "B" give "A.B".
                SetProperties(sb.ToString(), variable.Value)
            Catch ex As Exception
            End Try
        Next
    End Sub

End Class
