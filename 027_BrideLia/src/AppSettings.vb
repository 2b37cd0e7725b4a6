' Holds the application-wide settings as twelve serializable settings groups. Each group is loaded
' and saved whole through LoadObject and SaveGlobalData, using the session's pre-login database
' connection. The constructor loads every group, and the read-only properties hand callers the
' live instances to read and change. Changes are made durable through the IEditableObject cycle:
' BeginEdit reloads fresh copies and records the calling session in editOwner, EndEdit saves every
' group and releases ownership, and CancelEdit or Dispose reloads to discard edits. External links
' and tools bypass that cycle and are reloaded, changed and saved at once, while helper functions
' combine flags across groups and turn interval settings into dates or day counts.
Option Strict On
Imports ValtaRa
Imports ValleRo
Imports System.ComponentModel
Imports QualeRiaCS.Config
Imports System.DateTime

Partial Public Class AppSettings
    Inherits MarshalByRefObject
    Implements IEditableObject

#Region "Special Sub Classes"

    ''' <summary>
    ''' General options as plain get/set properties over private fields with no validation, so any
    ''' assigned value, including an out-of-range number, is kept as it is and written by EndEdit.
    ''' The field initializers are the values a newly created instance starts with.
    ''' </summary>
    <Serializable()> Public Class GeneralSettingsClass
        Inherits MarshalByRefObject
        ''' <summary>
        ''' These integer options are raw codes with no enumeration type behind them, so any integer
        ''' can be stored here.
        ''' </summary>
        Private _DefaultPosQuery As Integer = 0
        Private _DefaultDevQuery As Integer = 1
        Private _DefaultCalibratorQuery As Integer = 0
        Private _DefaultCalibratorModuleQuery As Integer = 0
        Private _AutomaticRefresh As Boolean = True
        Private _RememberPlantSelection As Boolean = False
        Private _PlantLevelNumber As Integer = 3
        Private _PlantSeparator As Char = "/"c
        ''' <summary>
        ''' Stored as the integer code from Constants.Units, the same set of codes that supplies the
        ''' DAY, WEEK, MONTH and YEAR interval units used further down.
        ''' </summary>
        Private _DefaultTemperatureUnit As Integer = Constants.Units.DEG_C
        Private _MaxNumberOfResults As Integer = 3000
        Private _AutomaticCheckOut As Boolean = False
        Private _AllowFileStoringInDatabase As Boolean = False
        Private _EnhancedWorkOrderHandling As Boolean = False
        Private _AutomaticWorkOrderStatusUpdate As Boolean = False
        ''' <summary>
        ''' Free text: nothing in this class restricts it to its starting value, so code that reads
        ''' it must cope with any string, including Nothing if a caller assigns it.
        ''' </summary>
        Private _WoTriggerRule As String = "SAVED"


        Property DefaultPosQuery() As Integer
            Get
                Return _DefaultPosQuery
            End Get
            Set(ByVal Value As Integer)
                _DefaultPosQuery = Value
            End Set
        End Property

        Property DefaultDevQuery() As Integer
            Get
                Return _DefaultDevQuery
            End Get
            Set(ByVal Value As Integer)
                _DefaultDevQuery = Value
            End Set
        End Property

        Property DefaultCalibratorQuery() As Integer
            Get
                Return _DefaultCalibratorQuery
            End Get
            Set(ByVal Value As Integer)
                _DefaultCalibratorQuery = Value
            End Set
        End Property

        Property DefaultCalibratorModuleQuery() As Integer
            Get
                Return _DefaultCalibratorModuleQuery
            End Get
            Set(ByVal Value As Integer)
                _DefaultCalibratorModuleQuery = Value
            End Set
        End Property

        Property AutomaticRefresh() As Boolean
            Get
                Return _AutomaticRefresh
            End Get
            Set(ByVal Value As Boolean)
                _AutomaticRefresh = Value
            End Set
        End Property

        Property RememberPlantSelection() As Boolean
            Get
                Return _RememberPlantSelection
            End Get
            Set(ByVal Value As Boolean)
                _RememberPlantSelection = Value
            End Set
        End Property

        Property PlantLevelNumber() As Integer
            Get
                Return _PlantLevelNumber
            End Get
            Set(ByVal Value As Integer)
                _PlantLevelNumber = Value
            End Set
        End Property

        Property PlantSeparator() As Char
            Get
                Return _PlantSeparator
            End Get
            Set(ByVal Value As Char)
                _PlantSeparator = Value
            End Set
        End Property

        Property DefaultTemperatureUnit() As Integer
            Get
                Return _DefaultTemperatureUnit
            End Get
            Set(ByVal Value As Integer)
                _DefaultTemperatureUnit = Value
            End Set
        End Property

        Property MaxNumberOfResults() As Integer
            Get
                Return _MaxNumberOfResults
            End Get
            Set(ByVal Value As Integer)
                _MaxNumberOfResults = Value
            End Set
        End Property

        Property AutomaticCheckOut() As Boolean
            Get
                Return _AutomaticCheckOut
            End Get
            Set(ByVal Value As Boolean)
                _AutomaticCheckOut = Value
            End Set
        End Property

        Property AllowFileStoringInDatabase() As Boolean
            Get
                Return _AllowFileStoringInDatabase
            End Get
            Set(ByVal Value As Boolean)
                _AllowFileStoringInDatabase = Value
            End Set
        End Property

        Property EnhancedWorkOrderHandling() As Boolean
            Get
                Return _EnhancedWorkOrderHandling
            End Get
            Set(ByVal Value As Boolean)
                _EnhancedWorkOrderHandling = Value
            End Set
        End Property

        Property AutomaticWorkOrderStatusUpdate() As Boolean
            Get
                Return _AutomaticWorkOrderStatusUpdate
            End Get
            Set(ByVal Value As Boolean)
                _AutomaticWorkOrderStatusUpdate = Value
            End Set
        End Property

        Property WoTriggerRule() As String
            Get
                Return _WoTriggerRule
            End Get
            Set(ByVal Value As String)
                _WoTriggerRule = Value
            End Set
        End Property

        ''' <summary>
        ''' Field and property sit together after the others. GetMobileSecurityPlus and
        ''' DenyOwnSignatureApprovalRequired each combine this flag with further options, so setting
        ''' it alone does not make those checks return True.
        ''' </summary>
        Private _MobileSecurityPlus As Boolean = False
        Property MobileSecurityPlus() As Boolean
            Get
                Return _MobileSecurityPlus
            End Get
            Set(ByVal Value As Boolean)
                _MobileSecurityPlus = Value
            End Set
        End Property

        ''' <summary>
        ''' Auto-implemented property starting False; callers also reach it through GetShowUtcOffset
        ''' on the outer class.
        ''' </summary>
        Public Property ShowUTCOffset As Boolean = False
    End Class

    ''' <summary>
    ''' User login and password policy values. The class only stores them; nothing here checks or
    ''' enforces any of the limits.
    ''' </summary>
    <Serializable()> Public Class UserSecurityClass
        Inherits MarshalByRefObject
        Private _Password As Boolean = True
        Private _UserExpiration As Boolean = True
        Private _UserLock As Boolean = False
        ''' <summary>
        ''' The integer limits below are stored unchecked, so zero or negative values pass through
        ''' unchanged to whatever reads them.
        ''' </summary>
        Private _PasswordLenght As Integer = 6
        Private _PasswordChangePeriod As Integer = 90
        Private _PasswordChangeWarningTime As Integer = 14
        Private _PasswordLifeCycle As Integer = 3
        Private _UserExpirationWarningTime As Integer = 14
        Private _IllegalLoginAttemps As Integer = 3

        ''' <summary>
        ''' Starts False like the other flags without a True initializer; it is exposed through the
        ''' same plain property pattern.
        ''' </summary>
        Private _SiteGroupEnabled As Boolean = False

        Property Password() As Boolean
            Get
                Return _Password
            End Get
            Set(ByVal Value As Boolean)
                _Password = Value
            End Set
        End Property

        Property UserExpiration() As Boolean
            Get
                Return _UserExpiration
            End Get
            Set(ByVal Value As Boolean)
                _UserExpiration = Value
            End Set
        End Property

        Property UserLock() As Boolean
            Get
                Return _UserLock
            End Get
            Set(ByVal Value As Boolean)
                _UserLock = Value
            End Set
        End Property

        Property PasswordLenght() As Integer
            Get
                Return _PasswordLenght
            End Get
            Set(ByVal Value As Integer)
                _PasswordLenght = Value
            End Set
        End Property

        Property PasswordChangePeriod() As Integer
            Get
                Return _PasswordChangePeriod
            End Get
            Set(ByVal Value As Integer)
                _PasswordChangePeriod = Value
            End Set
        End Property

        Property PasswordChangeWarningTime() As Integer
            Get
                Return _PasswordChangeWarningTime
            End Get
            Set(ByVal Value As Integer)
                _PasswordChangeWarningTime = Value
            End Set
        End Property

        Property PasswordLifeCycle() As Integer
            Get
                Return _PasswordLifeCycle
            End Get
            Set(ByVal Value As Integer)
                _PasswordLifeCycle = Value
            End Set
        End Property

        Property UserExpirationWarningTime() As Integer
            Get
                Return _UserExpirationWarningTime
            End Get
            Set(ByVal Value As Integer)
                _UserExpirationWarningTime = Value
            End Set
        End Property

        Property IllegalLoginAttemps() As Integer
            Get
                Return _IllegalLoginAttemps
            End Get
            Set(ByVal Value As Integer)
                _IllegalLoginAttemps = Value
            End Set
        End Property


        Property SiteGroupEnabled As Boolean
            Get
                Return _SiteGroupEnabled
            End Get

            Set(ByVal Value As Boolean)
                _SiteGroupEnabled = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Written entirely with auto-implemented properties whose initializers give the starting
    ''' values. DoNotAllowResultsDeleted has no initializer, so it starts False.
    ''' </summary>
    <Serializable()> Public Class MobileSecurityClass
        Inherits MarshalByRefObject
        Public Property Password As Boolean = True
        Public Property PasswordComplexity As Boolean = False
        Public Property PasswordLenght As Integer = 6
        Public Property PasswordChangePeriod As Integer = 90
        Public Property PasswordChangeWarningTime As Integer = 14
        Public Property PasswordLifeCycle As Integer = 3
        Public Property IllegalLoginAttemps As Integer = 3
        Public Property DoNotAllowResultsDeleted As Boolean
        Public Property FunctionalityRestrictions As Integer = 0
        Public Property UserIdSelection As Integer = 1
        ''' <summary>
        ''' The version requirements are each held as one string that starts empty. Any splitting or
        ''' comparison of versions is left to the code that reads them.
        ''' </summary>
        Public Property RequiredFirmwareVersions() As String = ""
        Public Property RequireMobileSecurity() As Boolean = False
        Public Property DisableCommunicationForNotSupportingMobileSecurity() As Boolean = False
        Public Property RequiredCwsiDtoVersions() As String = ""
        Public Property RequiredCwsiApiVersions() As String = ""
    End Class

    ''' <summary>
    ''' Directory login options, persisted as one group like the others. This means the server user
    ''' ID and password travel with the rest of the settings through LoadObject and SaveGlobalData.
    ''' </summary>
    <Serializable()> Public Class LDAPClass
        Inherits MarshalByRefObject
        Private _UseLDAPAuthentication As Boolean = False
        Private _UseLDAPServerSettings As Boolean = False
        Private _LDAPServer As String = ""
        Private _LDAPDomainComponent As String = ""
        Private _LDAPPasswordPort As String = ""
        ''' <summary>
        ''' The search filter and the connection authentication type start as the given strings.
        ''' Both are plain text, so a misspelled value is stored without any complaint.
        ''' </summary>
        Private _LDAPSearchFilter As String = "sAMAccountName"
        Private _LDAPConAuthType As String = "Negotiate"
        Private _LDAPSSL As Boolean = False
        Private _LDAPServerUserID As String = ""
        Private _LDAPServerPassword As String = ""
        ''' <summary>
        ''' A stored flag like the rest; nothing in this class sets it from an actual authentication
        ''' attempt.
        ''' </summary>
        Private _LDAPUserIsAuthenticated As Boolean = False


        Property UseLDAPAuthentication() As Boolean
            Get
                Return _UseLDAPAuthentication
            End Get
            Set(ByVal Value As Boolean)
                _UseLDAPAuthentication = Value
            End Set
        End Property

        Property UseLDAPServerSettings() As Boolean
            Get
                Return _UseLDAPServerSettings
            End Get
            Set(ByVal Value As Boolean)
                _UseLDAPServerSettings = Value
            End Set
        End Property

        Property LDAPServer() As String
            Get
                Return _LDAPServer
            End Get
            Set(ByVal Value As String)
                _LDAPServer = Value
            End Set
        End Property

        Property LDAPDomainComponent() As String
            Get
                Return _LDAPDomainComponent
            End Get
            Set(ByVal Value As String)
                _LDAPDomainComponent = Value
            End Set
        End Property

        Property LDAPPasswordPort() As String
            Get
                Return _LDAPPasswordPort
            End Get
            Set(ByVal Value As String)
                _LDAPPasswordPort = Value
            End Set
        End Property

        Property LDAPSearchFilter() As String
            Get
                Return _LDAPSearchFilter
            End Get
            Set(ByVal Value As String)
                _LDAPSearchFilter = Value
            End Set
        End Property

        Property LDAPConAuthType() As String
            Get
                Return _LDAPConAuthType
            End Get
            Set(ByVal Value As String)
                _LDAPConAuthType = Value
            End Set
        End Property

        Property LDAPSSL() As Boolean
            Get
                Return _LDAPSSL
            End Get
            Set(ByVal Value As Boolean)
                _LDAPSSL = Value
            End Set
        End Property

        Property LDAPServerUserID() As String
            Get
                Return _LDAPServerUserID
            End Get
            Set(ByVal Value As String)
                _LDAPServerUserID = Value
            End Set
        End Property

        Property LDAPServerPassword() As String
            Get
                Return _LDAPServerPassword
            End Get
            Set(ByVal Value As String)
                _LDAPServerPassword = Value
            End Set
        End Property

        Property LDAPUserIsAuthenticated() As Boolean
            Get
                Return _LDAPUserIsAuthenticated
            End Get
            Set(ByVal Value As Boolean)
                _LDAPUserIsAuthenticated = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The three ID flags have no initializers, so each starts False until loaded or set.
    ''' </summary>
    <Serializable()> Public Class IDGenClass
        Inherits MarshalByRefObject

        Private _GenPosID As Boolean
        Private _CopyPosID As Boolean
        Private _GenDevID As Boolean
        Property GenPosID() As Boolean
            Get
                Return _GenPosID
            End Get
            Set(ByVal Value As Boolean)
                _GenPosID = Value
            End Set
        End Property

        Property CopyPosID() As Boolean
            Get
                Return _CopyPosID
            End Get
            Set(ByVal Value As Boolean)
                _CopyPosID = Value
            End Set
        End Property

        Property GenDevID() As Boolean
            Get
                Return _GenDevID
            End Get
            Set(ByVal Value As Boolean)
                _GenDevID = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Adds no members. It gives the calibrator interval its own type to pass to LoadObject and
    ''' SaveGlobalData, while reusing the interval fields and CalculateLimitDate from the base
    ''' class.
    ''' </summary>
    Public Class DueForCalibratorCalibrationClass
        Inherits DueForCalibrationClass
    End Class

    ''' <summary>
    ''' An interval of _Interval units counted forward from today. With the initial values that is
    ''' 30 days.
    ''' </summary>
    <Serializable()> Public Class DueForCalibrationClass
        Inherits MarshalByRefObject
        Private _Interval As Integer = 30
        Private _IntervalUnit As Integer = Constants.Units.DAY
        Private _RecalculateDueDate As Boolean = False

        Property Interval() As Integer
            Get
                Return _Interval
            End Get
            Set(ByVal Value As Integer)
                _Interval = Value
            End Set
        End Property

        Property IntervalUnit() As Integer
            Get
                Return _IntervalUnit
            End Get
            Set(ByVal Value As Integer)
                _IntervalUnit = Value
            End Set
        End Property


        ''' <summary>
        ''' Counts the interval forward from today at midnight: DAY adds days, WEEK adds seven days
        ''' per unit, and MONTH and YEAR use calendar arithmetic. With 30 and DAY the result is 30
        ''' days after today; with 2 and WEEK it is 14 days. A unit code outside these four matches
        ''' no case, so the function ends without a Return and gives the default Date, which equals
        ''' DateTime.MinValue. An interval that pushes the date out of range makes the Add call
        ''' throw, and the Catch also returns MinValue, so callers get MinValue in both cases.
        ''' </summary>
        Friend Function CalculateLimitDate() As Date
            Try
                Select Case _IntervalUnit
                    Case Constants.Units.DAY
                        Return System.DateTime.Today.AddDays(_Interval)
                    Case Constants.Units.WEEK
                        Return System.DateTime.Today.AddDays(7 * _Interval)
                    Case Constants.Units.MONTH
                        Return System.DateTime.Today.AddMonths(_Interval)
                    Case Constants.Units.YEAR
                        Return System.DateTime.Today.AddYears(_Interval)
                End Select
            Catch exc As Exception
                Return System.DateTime.MinValue
            End Try
        End Function

        ''' <summary>
        ''' Only stored here; nothing in this class reads it when computing dates.
        ''' </summary>
        Property RecalculateDueDate() As Boolean
            Get
                Return _RecalculateDueDate
            End Get
            Set(ByVal Value As Boolean)
                _RecalculateDueDate = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A single flag with no initializer, so it starts False.
    ''' </summary>
    <Serializable()> Public Class CertGenClass
        Inherits MarshalByRefObject
        Private _GenCert As Boolean
        Property GenCert() As Boolean
            Get
                Return _GenCert
            End Get
            Set(ByVal Value As Boolean)
                _GenCert = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Audit-trail options plus the review schedule. ReviewDueDate and LastReviewDate both start at
    ''' Date.MinValue. ReviewDueDate is a stored value that nothing here keeps in step with
    ''' GetDueDate, which computes its own date from LastReviewDate.
    ''' </summary>
    <Serializable()> Public Class AuditTrailClass
        Inherits MarshalByRefObject
        Private _Enabled As Boolean = False
        Private _AskDescription As Boolean = False
        Private _ReviewPeriod As Integer = 90
        Private _ReviewPeriodUnit As Integer = Constants.Units.DAY
        Private _ReviewDueDate As Date = Date.MinValue
        Private _LastReviewDate As Date = Date.MinValue
        Private _ReviewNotice As Boolean = False
        Private _ElectronicSignature As Boolean = False
        Private _UseElecSignatureAsCalBy As Boolean = True
        Private _notApprovedDeny As Boolean = False
        Private _ATTimeFormat As Integer = 2
        Private _ownSignApprovalDeny As Boolean = False

        Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
            End Set
        End Property

        Property AskDescription As Boolean
            Get
                Return _AskDescription
            End Get
            Set(value As Boolean)
                _AskDescription = value
            End Set
        End Property

        Property ReviewPeriod As Integer
            Get
                Return _ReviewPeriod
            End Get
            Set(value As Integer)
                _ReviewPeriod = value
            End Set
        End Property

        Property ReviewPeriodUnit As Integer
            Get
                Return _ReviewPeriodUnit
            End Get
            Set(value As Integer)
                _ReviewPeriodUnit = value
            End Set
        End Property

        Property ReviewDueDate As Date
            Get
                Return _ReviewDueDate
            End Get
            Set(value As Date)
                _ReviewDueDate = value
            End Set
        End Property

        Property LastReviewDate As Date
            Get
                Return _LastReviewDate
            End Get
            Set(value As Date)
                _LastReviewDate = value
            End Set
        End Property

        ''' <summary>
        ''' Adds the review period to LastReviewDate in the chosen unit. With 90 and DAY the due
        ''' date is 90 days after the last review, and AddMonths clamps, so one MONTH from the 31st
        ''' lands on the last day of a shorter next month. Unlike CalculateLimitDate it has no Try,
        ''' so an out-of-range result throws to the caller. An unknown unit leaves dDueDate at its
        ''' default Date value, and while LastReviewDate is still MinValue the result is the period
        ''' counted from year one.
        ''' </summary>
        Public Function GetDueDate() As Date
            Dim dDueDate As Date
            Select Case _ReviewPeriodUnit
                Case Constants.Units.DAY
                    dDueDate = _LastReviewDate.AddDays(_ReviewPeriod)
                Case Constants.Units.WEEK
                    dDueDate = _LastReviewDate.AddDays(7 * _ReviewPeriod)
                Case Constants.Units.MONTH
                    dDueDate = _LastReviewDate.AddMonths(_ReviewPeriod)
                Case Constants.Units.YEAR
                    dDueDate = _LastReviewDate.AddYears(_ReviewPeriod)

            End Select
            Return dDueDate
        End Function

        Property ReviewNotice As Boolean
            Get
                Return _ReviewNotice
            End Get
            Set(value As Boolean)
                _ReviewNotice = value
            End Set
        End Property

        Property ElectronicSignature As Boolean
            Get
                Return _ElectronicSignature
            End Get
            Set(value As Boolean)
                _ElectronicSignature = value
            End Set
        End Property

        Property UseElecSignatureAsCalBy As Boolean
            Get
                Return _UseElecSignatureAsCalBy
            End Get
            Set(value As Boolean)
                _UseElecSignatureAsCalBy = value
            End Set
        End Property

        ''' <summary>
        ''' Read by DenyNotApprovedRequired, which only returns True when this flag and
        ''' ElectronicSignature are both set.
        ''' </summary>
        Property NotApprovedDeny As Boolean
            Get
                Return _notApprovedDeny
            End Get
            Set(value As Boolean)
                _notApprovedDeny = value
            End Set
        End Property

        Property ATTimeFormat As Integer
            Get
                Return _ATTimeFormat
            End Get
            Set(value As Integer)
                _ATTimeFormat = value
            End Set
        End Property

        ''' <summary>
        ''' Read by DenyOwnSignatureApprovalRequired as one of the five conditions that must all
        ''' hold.
        ''' </summary>
        Property OwnSignApprovalDeny As Boolean
            Get
                Return _ownSignApprovalDeny
            End Get
            Set(value As Boolean)
                _ownSignApprovalDeny = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Calibration options. The enumeration-typed fields hold members of the Constants
    ''' enumerations, and their initializers set the starting choice for each.
    ''' </summary>
    <Serializable()> Public Class CalibrationClass
        Inherits MarshalByRefObject
        Private _CalibratorReferenceRequired As Boolean = False
        Private _AllowSaveAsBoth As Boolean = False
        Private _AutomaticGraphScaling As Boolean = False
        Private _ShowAverageResults As Boolean = False
        Private _ShowExpandedUncertainty As Boolean = False
        Private _IncludePlantPath As Boolean = False
        Private _CalibrationDayInterval As Integer = 3
        Private _AllowReceiveOnlyResults As Boolean = False
        Private _UpdateCalibratorDataFromPDA As Boolean = False
        Private _DisplayOutputValuesByDefault As Boolean = False
        ''' <summary>
        ''' Held as a string, not a number, starting empty; any conversion is left to the code that
        ''' reads it.
        ''' </summary>
        Private _AdditionalUncertaintyDecimals As String = ""
        Private _FormatAccordingTodValues As Boolean = False
        ''' <summary>
        ''' Starts at X2, which GetErrorGraphScalingMultiplier turns into a factor of 2.
        ''' </summary>
        Private _ErrorGraphScaling As Constants.ErrorGraphScaling = Constants.ErrorGraphScaling.X2
        Private _IdLenghtHandling As Constants.IdLenghtHandling = Constants.IdLenghtHandling.MAX
        Private _calibratorSortOrder As Constants.CalibratorSortOrder = Constants.CalibratorSortOrder.SERIALNUMBER
        Private _SwitchPosAndFunc As Boolean = False
        Private _CalibratorOverdue As Constants.CalibratorOverdueWarning = Constants.CalibratorOverdueWarning.NO
        Property CalibratorReferenceRequired() As Boolean
            Get
                Return _CalibratorReferenceRequired
            End Get
            Set(ByVal Value As Boolean)
                _CalibratorReferenceRequired = Value
            End Set
        End Property

        Property AllowSaveAsBoth() As Boolean
            Get
                Return _AllowSaveAsBoth
            End Get
            Set(ByVal Value As Boolean)
                _AllowSaveAsBoth = Value
            End Set
        End Property

        Property AutomaticGraphScaling() As Boolean
            Get
                Return _AutomaticGraphScaling
            End Get
            Set(ByVal Value As Boolean)
                _AutomaticGraphScaling = Value
            End Set
        End Property

        Property ShowAverageResults() As Boolean
            Get
                Return _ShowAverageResults
            End Get
            Set(ByVal Value As Boolean)
                _ShowAverageResults = Value
            End Set
        End Property

        Property ShowExpandedUncertainty() As Boolean
            Get
                Return _ShowExpandedUncertainty
            End Get
            Set(ByVal Value As Boolean)
                _ShowExpandedUncertainty = Value
            End Set
        End Property

        Property IncludePlantPath() As Boolean
            Get
                Return _IncludePlantPath
            End Get
            Set(ByVal Value As Boolean)
                _IncludePlantPath = Value
            End Set
        End Property

        ''' <summary>
        ''' Auto-implemented with no initializer, so it starts False.
        ''' </summary>
        Public Property DbNameFirstLevelInPlantPath As Boolean

        Property CalibrationDayInterval() As Integer
            Get
                Return _CalibrationDayInterval
            End Get
            Set(ByVal Value As Integer)
                _CalibrationDayInterval = Value
            End Set
        End Property

        Property AllowReceiveOnlyResults() As Boolean
            Get
                Return _AllowReceiveOnlyResults
            End Get
            Set(ByVal Value As Boolean)
                _AllowReceiveOnlyResults = Value
            End Set
        End Property

        Property UpdateCalibratorDataFromPDA() As Boolean
            Get
                Return _UpdateCalibratorDataFromPDA
            End Get
            Set(ByVal Value As Boolean)
                _UpdateCalibratorDataFromPDA = Value
            End Set
        End Property

        Property DisplayOutputValuesByDefault() As Boolean
            Get
                Return _DisplayOutputValuesByDefault
            End Get
            Set(ByVal Value As Boolean)
                _DisplayOutputValuesByDefault = Value
            End Set
        End Property

        Property AdditionalUncertaintyDecimals() As String
            Get
                Return _AdditionalUncertaintyDecimals
            End Get
            Set(ByVal Value As String)
                _AdditionalUncertaintyDecimals = Value
            End Set
        End Property

        Property FormatAccordingTodValues() As Boolean
            Get
                Return _FormatAccordingTodValues
            End Get
            Set(ByVal Value As Boolean)
                _FormatAccordingTodValues = Value
            End Set
        End Property

        Property ErrorGraphScaling() As Constants.ErrorGraphScaling
            Get
                Return _ErrorGraphScaling
            End Get
            Set(ByVal Value As Constants.ErrorGraphScaling)
                _ErrorGraphScaling = Value
            End Set
        End Property

        ''' <summary>
        ''' Maps the scaling enumeration to a numeric factor; for example HALF gives 0.5 and
        ''' X1ANDHALF gives 1.5. A value outside the listed members, such as an undefined integer
        ''' cast into the enumeration, falls to Case Else and yields 2, the same as the default X2.
        ''' Every branch returns a positive factor, so callers never get zero.
        ''' </summary>
        Function GetErrorGraphScalingMultiplier() As Double
            Select Case _ErrorGraphScaling
                Case Constants.ErrorGraphScaling.QUARTER
                    Return 0.25
                Case Constants.ErrorGraphScaling.HALF
                    Return 0.5
                Case Constants.ErrorGraphScaling.X1
                    Return 1
                Case Constants.ErrorGraphScaling.X1ANDHALF
                    Return 1.5
                Case Constants.ErrorGraphScaling.X2
                    Return 2
                Case Constants.ErrorGraphScaling.X4
                    Return 4
                Case Constants.ErrorGraphScaling.X5
                    Return 5
                Case Constants.ErrorGraphScaling.X10
                    Return 10
                Case Else
                    Return 2
            End Select
        End Function

        Property IdLenghtHandling() As Constants.IdLenghtHandling
            Get
                Return _IdLenghtHandling
            End Get
            Set(ByVal Value As Constants.IdLenghtHandling)
                _IdLenghtHandling = Value
            End Set
        End Property

        Property CalibratorSortOrder() As Constants.CalibratorSortOrder
            Get
                Return _calibratorSortOrder
            End Get
            Set(ByVal Value As Constants.CalibratorSortOrder)
                _calibratorSortOrder = Value
            End Set
        End Property

        Property SwitchPosAndFunc() As Boolean
            Get
                Return _SwitchPosAndFunc
            End Get
            Set(ByVal Value As Boolean)
                _SwitchPosAndFunc = Value
            End Set
        End Property

        Property CalibratorOverdue() As Constants.CalibratorOverdueWarning
            Get
                Return _CalibratorOverdue
            End Get
            Set(ByVal Value As Constants.CalibratorOverdueWarning)
                _CalibratorOverdue = Value
            End Set
        End Property

        ''' <summary>
        ''' As New Boolean creates a default Boolean, so each of these three flags starts False.
        ''' </summary>
        Public Property DenyPointSkipping As New Boolean

        Public Property RequireAbnormalPointNote As New Boolean

        Public Property ChronologicalValidation As New Boolean
    End Class

    ''' <summary>
    ''' Keeps file names in an untyped ArrayList. _FileList has no initializer and starts as
    ''' Nothing, so FileList must have been set, for example by loading, before AddNewLink or
    ''' DeleteLink is called.
    ''' </summary>
    <Serializable()> Public Class ExternalLinksClass
        Inherits MarshalByRefObject
        Private _FileList As ArrayList
        Property FileList() As ArrayList
            Get
                Return _FileList
            End Get
            Set(ByVal Value As ArrayList)
                _FileList = Value
            End Set
        End Property

        ''' <summary>
        ''' ArrayList.Add appends without checking, so adding the same name twice stores it twice.
        ''' </summary>
        Sub AddNewLink(ByVal sFileName As String)
            FileList.Add(sFileName)
        End Sub

        ''' <summary>
        ''' ArrayList.Remove takes out only the first matching entry and does nothing if the name is
        ''' absent.
        ''' </summary>
        Sub DeleteLink(ByVal sFileName As String)
            FileList.Remove(sFileName)
        End Sub

    End Class

    ''' <summary>
    ''' Same shape and behavior as ExternalLinksClass. It keeps its own list, so tools and links are
    ''' loaded and saved by separate calls.
    ''' </summary>
    <Serializable()> Public Class ExternalToolsClass
        Inherits MarshalByRefObject
        Private _FileList As ArrayList
        Property FileList() As ArrayList
            Get
                Return _FileList
            End Get
            Set(ByVal Value As ArrayList)
                _FileList = Value
            End Set
        End Property

        Sub AddNewLink(ByVal sFileName As String)
            FileList.Add(sFileName)
        End Sub

        Sub DeleteLink(ByVal sFileName As String)
            FileList.Remove(sFileName)
        End Sub

    End Class

#End Region

#Region "Members"

    ''' <summary>
    ''' One field per settings group. Each field is replaced wholesale by a fresh load, never
    ''' merged, so a reference a caller took earlier from a property can go stale after BeginEdit,
    ''' CancelEdit or the external link and tool methods.
    ''' </summary>
    Private _GeneralSettings As GeneralSettingsClass
    Private _UserSecurity As UserSecurityClass
    Private _MobileSecurity As MobileSecurityClass
    Private _LDAP As LDAPClass
    Private _IDGeneration As IDGenClass
    Private _DueForCalibration As DueForCalibrationClass
    Private _DueForCalibratorCalibration As DueForCalibratorCalibrationClass
    Private _CertGeneration As CertGenClass
    Private _AuditTrail As AuditTrailClass
    Private _Calibration As CalibrationClass
    Private _ExternalLinks As ExternalLinksClass
    Private _ExternalTools As ExternalToolsClass

#End Region

#Region "Interface"
    ''' <summary>
    ''' Casts the session with DirectCast, which throws for a session of any other type, then loads
    ''' each of the twelve groups. Every load uses the connection obtained before login, so settings
    ''' are available before a user has logged in.
    ''' </summary>
    Sub New(ByVal session As Session)
        _session = DirectCast(session, DataAware.DataAwareSession)
        If _GeneralSettings Is Nothing Then _GeneralSettings = CType(LoadObject(GetType(GeneralSettingsClass), _session.GetDbConnectionBeforeLogin), GeneralSettingsClass)
        If _UserSecurity Is Nothing Then _UserSecurity = CType(LoadObject(GetType(UserSecurityClass), _session.GetDbConnectionBeforeLogin), UserSecurityClass)
        If _MobileSecurity Is Nothing Then _MobileSecurity = CType(LoadObject(GetType(MobileSecurityClass), _session.GetDbConnectionBeforeLogin), MobileSecurityClass)
        If _IDGeneration Is Nothing Then _IDGeneration = CType(LoadObject(GetType(IDGenClass), _session.GetDbConnectionBeforeLogin), IDGenClass)
        If _DueForCalibration Is Nothing Then _DueForCalibration = CType(LoadObject(GetType(DueForCalibrationClass), _session.GetDbConnectionBeforeLogin), DueForCalibrationClass)
        If _DueForCalibratorCalibration Is Nothing Then _DueForCalibratorCalibration = CType(LoadObject(GetType(DueForCalibratorCalibrationClass), _session.GetDbConnectionBeforeLogin), DueForCalibratorCalibrationClass)
        If _CertGeneration Is Nothing Then _CertGeneration = CType(LoadObject(GetType(CertGenClass), _session.GetDbConnectionBeforeLogin), CertGenClass)
        If _AuditTrail Is Nothing Then _AuditTrail = CType(LoadObject(GetType(AuditTrailClass), _session.GetDbConnectionBeforeLogin), AuditTrailClass)
        If _Calibration Is Nothing Then _Calibration = CType(LoadObject(GetType(CalibrationClass), _session.GetDbConnectionBeforeLogin), CalibrationClass)
        If _ExternalLinks Is Nothing Then _ExternalLinks = CType(LoadObject(GetType(ExternalLinksClass), _session.GetDbConnectionBeforeLogin), ExternalLinksClass)
        If _ExternalTools Is Nothing Then _ExternalTools = CType(LoadObject(GetType(ExternalToolsClass), _session.GetDbConnectionBeforeLogin), ExternalToolsClass)
        If _LDAP Is Nothing Then _LDAP = CType(LoadObject(GetType(LDAPClass), _session.GetDbConnectionBeforeLogin), LDAPClass)

    End Sub

    ''' <summary>
    ''' Enters edit mode for this session, and only one owner is allowed at a time. If editOwner is
    ''' already set, even to this same session, the method logs the owner and throws, leaving all
    ''' settings unchanged. Otherwise it replaces every group with a fresh load before recording
    ''' ownership, so edits start from the stored copy rather than from whatever was in memory.
    ''' </summary>
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        If editOwner Is Nothing Then
            ' get fresh data
            Dim db As OleDb.OleDbConnection = _session.GetDbConnectionBeforeLogin
            _GeneralSettings = CType(LoadObject(GetType(GeneralSettingsClass), db), GeneralSettingsClass)
            _UserSecurity = CType(LoadObject(GetType(UserSecurityClass), db), UserSecurityClass)
            _MobileSecurity = CType(LoadObject(GetType(MobileSecurityClass), db), MobileSecurityClass)
            _IDGeneration = CType(LoadObject(GetType(IDGenClass), db), IDGenClass)
            _DueForCalibration = CType(LoadObject(GetType(DueForCalibrationClass), db), DueForCalibrationClass)
            _DueForCalibratorCalibration = CType(LoadObject(GetType(DueForCalibratorCalibrationClass), db), DueForCalibratorCalibrationClass)
            _CertGeneration = CType(LoadObject(GetType(CertGenClass), db), CertGenClass)
            _AuditTrail = CType(LoadObject(GetType(AuditTrailClass), db), AuditTrailClass)
            _Calibration = CType(LoadObject(GetType(CalibrationClass), db), CalibrationClass)
            _ExternalLinks = CType(LoadObject(GetType(ExternalLinksClass), db), ExternalLinksClass)
            _ExternalTools = CType(LoadObject(GetType(ExternalToolsClass), db), ExternalToolsClass)
            _LDAP = CType(LoadObject(GetType(LDAPClass), db), LDAPClass)

            ' Ownership is recorded only after all twelve loads succeed. If a load throws,
            ' editOwner stays Nothing and BeginEdit can be tried again.
            Console.WriteLine("Application Settings Edition Started By : " & _session.User.ToString)
            ' set editOwner to mark "Edit Mode"
            editOwner = _session
        Else
            ' already in edit mode
            Console.WriteLine("Application Settings already Edited By : " & editOwner.ToString)
            ' The message text comes from UIText under the given key, with the owner's user name
            ' passed for the %1 placeholder in the fallback text. editOwner is not changed.
            Throw New ValleRo.BxErrorMessageException( _
                  _session.UIText.GetMessageText("err_option_edit", "Setup are currently edited by user %1. You can now only view the options.", _
                  editOwner.User.ToString))
        End If
    End Sub

    ''' <summary>
    ''' Saves only when this session owns edit mode; from any other session it silently does
    ''' nothing, with no save and no error. Every group is written through the pre-login connection,
    ''' then RefreshLists runs, and ownership is released only after that.
    ''' </summary>
    Public Sub EndEdit() Implements IEditableObject.EndEdit
        If editOwner Is _session Then
            Dim db As OleDb.OleDbConnection = _session.GetDbConnectionBeforeLogin
            ' If any SaveGlobalData call throws, the later groups are not written and editOwner
            ' stays set. The session therefore still holds edit mode and can retry EndEdit or call
            ' CancelEdit.
            SaveGlobalData(_GeneralSettings, db)
            SaveGlobalData(_UserSecurity, db)
            SaveGlobalData(_MobileSecurity, db)
            SaveGlobalData(_IDGeneration, db)
            SaveGlobalData(_DueForCalibration, db)
            SaveGlobalData(_DueForCalibratorCalibration, db)
            SaveGlobalData(_CertGeneration, db)
            SaveGlobalData(_AuditTrail, db)
            SaveGlobalData(_Calibration, db)
            SaveGlobalData(_ExternalLinks, db)
            SaveGlobalData(_ExternalTools, db)
            SaveGlobalData(_LDAP, db)
            _session.RefreshLists()
            Console.WriteLine("Application Settings Saved : " & _session.User.ToString)
            ' end edit mode
            editOwner = CType(Nothing, DataAware.DataAwareSession)
        End If
    End Sub

    ''' <summary>
    ''' Ownership is released before the reload, so even if a load throws, the lock is already free
    ''' for other sessions. Calls from a session that does not own edit mode do nothing.
    ''' </summary>
    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        If editOwner Is _session Then
            ' break edit mode
            editOwner = CType(Nothing, DataAware.DataAwareSession)
            ' reload previous content
            Dim db As OleDb.OleDbConnection = _session.GetDbConnectionBeforeLogin
            ' Replacing each group with a fresh load discards every change made through the
            ' property instances since BeginEdit.
            _GeneralSettings = CType(LoadObject(GetType(GeneralSettingsClass), db), GeneralSettingsClass)
            _UserSecurity = CType(LoadObject(GetType(UserSecurityClass), db), UserSecurityClass)
            _MobileSecurity = CType(LoadObject(GetType(MobileSecurityClass), db), MobileSecurityClass)
            _IDGeneration = CType(LoadObject(GetType(IDGenClass), db), IDGenClass)
            _DueForCalibration = CType(LoadObject(GetType(DueForCalibrationClass), db), DueForCalibrationClass)
            _DueForCalibratorCalibration = CType(LoadObject(GetType(DueForCalibratorCalibrationClass), db), DueForCalibratorCalibrationClass)
            _CertGeneration = CType(LoadObject(GetType(CertGenClass), db), CertGenClass)
            _AuditTrail = CType(LoadObject(GetType(AuditTrailClass), db), AuditTrailClass)
            _Calibration = CType(LoadObject(GetType(CalibrationClass), db), CalibrationClass)
            _ExternalLinks = CType(LoadObject(GetType(ExternalLinksClass), db), ExternalLinksClass)
            _ExternalTools = CType(LoadObject(GetType(ExternalToolsClass), db), ExternalToolsClass)
            _LDAP = CType(LoadObject(GetType(LDAPClass), db), LDAPClass)

            Console.WriteLine("Application Settings Canceled By : " & _session.User.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Delegates to CancelEdit. It drops unsaved edits when this session holds edit mode and has no
    ''' effect otherwise.
    ''' </summary>
    Public Sub Dispose()
        ' end edit without saving
        CancelEdit()
    End Sub


    ''' <summary>
    ''' Limit date from the function interval. See CalculateLimitDate for the MinValue result on an
    ''' unknown unit or an out-of-range date.
    ''' </summary>
    Function GetFuncDueLimitDate() As Date
        Return _DueForCalibration.CalculateLimitDate
    End Function

    ''' <summary>
    ''' Shortcut to the general ShowUTCOffset flag, reading whichever instance is currently loaded.
    ''' </summary>
    Function GetShowUtcOffset() As Boolean
        Return _GeneralSettings.ShowUTCOffset
    End Function

    ''' <summary>
    ''' Same computation as GetFuncDueLimitDate but using the separately loaded calibrator interval
    ''' group.
    ''' </summary>
    Function GetCalibratorDueLimitDate() As Date
        Return _DueForCalibratorCalibration.CalculateLimitDate
    End Function

    ''' <summary>
    ''' True only when both the session's module option and the general setting are on. AndAlso
    ''' skips reading the general setting when the module option is off; for example, module option
    ''' True and setting False gives False.
    ''' </summary>
    Function GetMobileSecurityPlus() As Boolean
        Return _session.GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso _GeneralSettings.MobileSecurityPlus
    End Function

    ''' <summary>
    ''' Combines the caller's change-management flag with two audit-trail flags. And on Booleans
    ''' evaluates every operand but gives the same result as a logical AND, so the answer is True
    ''' only when all three are True; turning off electronic signature alone makes it False.
    ''' </summary>
    Function DenyNotApprovedRequired(ByVal bChangeManagementOption As Boolean) As Boolean
        Return bChangeManagementOption And _AuditTrail.NotApprovedDeny And _AuditTrail.ElectronicSignature
    End Function

    ''' <summary>
    ''' Requires five conditions: the two option flags passed in, the general MobileSecurityPlus
    ''' setting, and the audit trail's ElectronicSignature and OwnSignApprovalDeny. A single False
    ''' makes the result False. It reads the raw MobileSecurityPlus setting rather than calling
    ''' GetMobileSecurityPlus, so the module condition comes only from the bMobileSecurityPlusOption
    ''' argument.
    ''' </summary>
    Function DenyOwnSignatureApprovalRequired(ByVal bMobileSecurityPlusOption As Boolean, ByVal bChangeManagementOption As Boolean) As Boolean
        Return _
            bMobileSecurityPlusOption And _GeneralSettings.MobileSecurityPlus _
            And bChangeManagementOption And _AuditTrail.ElectronicSignature And _AuditTrail.OwnSignApprovalDeny
    End Function

    ''' <summary>
    ''' Works outside the edit cycle. It reloads the links group first so the name is added to the
    ''' stored list rather than to an older in-memory copy, then saves at once. The reload also
    ''' replaces _ExternalLinks, so any unsaved change made through the ExternalLinks property is
    ''' lost, and editOwner is not consulted.
    ''' </summary>
    Sub AddExternalLink(ByVal sFileName As String)
        Dim db As OleDb.OleDbConnection = _session.GetDbConnectionBeforeLogin
        _ExternalLinks = CType(LoadObject(GetType(ExternalLinksClass), db), ExternalLinksClass)

        _ExternalLinks.AddNewLink(sFileName)
        SaveGlobalData(_ExternalLinks, _session.GetDbConnectionBeforeLogin)
    End Sub

    ''' <summary>
    ''' Same reload, change and save sequence as AddExternalLink. A name that is not present leaves
    ''' the list unchanged, but the group is still saved.
    ''' </summary>
    Sub DeleteExternalLink(ByVal sFileName As String)
        Dim db As OleDb.OleDbConnection = _session.GetDbConnectionBeforeLogin
        _ExternalLinks = CType(LoadObject(GetType(ExternalLinksClass), db), ExternalLinksClass)

        _ExternalLinks.DeleteLink(sFileName)
        SaveGlobalData(_ExternalLinks, _session.GetDbConnectionBeforeLogin)
    End Sub

    ''' <summary>
    ''' Same reload, add and save sequence as AddExternalLink, applied to the tools group and its
    ''' own list.
    ''' </summary>
    Sub AddExternalTools(ByVal sFileName As String)
        Dim db As OleDb.OleDbConnection = _session.GetDbConnectionBeforeLogin
        _ExternalTools = CType(LoadObject(GetType(ExternalToolsClass), db), ExternalToolsClass)

        _ExternalTools.AddNewLink(sFileName)
        SaveGlobalData(_ExternalTools, _session.GetDbConnectionBeforeLogin)
    End Sub

    ''' <summary>
    ''' Same reload, remove and save sequence as DeleteExternalLink, applied to the tools group.
    ''' </summary>
    Sub DeleteExternalTools(ByVal sFileName As String)
        Dim db As OleDb.OleDbConnection = _session.GetDbConnectionBeforeLogin
        _ExternalTools = CType(LoadObject(GetType(ExternalToolsClass), db), ExternalToolsClass)

        _ExternalTools.DeleteLink(sFileName)
        SaveGlobalData(_ExternalTools, _session.GetDbConnectionBeforeLogin)
    End Sub

    ''' <summary>
    ''' Approximates an interval in days using fixed lengths: a week is 7 days, a month 30 and a
    ''' year 365. So 3 MONTH gives 90 and 2 YEAR gives 730, unlike the calendar arithmetic in
    ''' CalculateLimitDate and GetDueDate. An unknown unit returns the value unchanged, as if it
    ''' were already days. The multiplication is done in Integer, so with default overflow checking
    ''' a very large value throws instead of wrapping.
    ''' </summary>
    Function ConvertToDays(ByVal intervalValue As Integer, ByVal intervalUnit As Integer) As Integer
        Select Case intervalUnit
            Case Constants.Units.DAY
                Return intervalValue
            Case Constants.Units.WEEK
                Return intervalValue * 7
            Case Constants.Units.MONTH
                Return intervalValue * 30
            Case Constants.Units.YEAR
                Return intervalValue * 365
            Case Else
                Return intervalValue
        End Select
    End Function


#End Region

#Region "Properties"

    ''' <summary>
    ''' Passes straight through to SelsaRel.ObjectTagDta with the current session. Tags are read and
    ''' written at once, independent of edit mode.
    ''' </summary>
    Function GetObjectTag(ByVal key As ObjectTag.Types) As ValleRo.ObjectTag
        Return SelsaRel.ObjectTagDta.Get(key, _session)
    End Function

    ''' <summary>
    ''' Saves immediately through the same helper; editOwner is not consulted.
    ''' </summary>
    Sub SetObjectTag(ByVal tagData As ValleRo.ObjectTag)
        SelsaRel.ObjectTagDta.Save(tagData, _session)
    End Sub

    ''' <summary>
    ''' The group properties return references to the live instances, so callers change settings by
    ''' setting members on the returned object. Those changes persist only through EndEdit, or
    ''' through the add and delete methods for links and tools. After any reload the property
    ''' returns a new instance.
    ''' </summary>
    ReadOnly Property GeneralSettings() As GeneralSettingsClass
        Get
            Return _GeneralSettings
        End Get
    End Property

    ReadOnly Property UserSecurity() As UserSecurityClass
        Get
            Return _UserSecurity
        End Get
    End Property

    ReadOnly Property MobileSecurity() As MobileSecurityClass
        Get
            Return _MobileSecurity
        End Get
    End Property

    ReadOnly Property LDAP() As LDAPClass
        Get
            Return _LDAP
        End Get
    End Property

    ReadOnly Property IDGeneration() As IDGenClass
        Get
            Return _IDGeneration
        End Get
    End Property

    ReadOnly Property DueForCalibration() As DueForCalibrationClass
        Get
            Return _DueForCalibration
        End Get
    End Property

    ReadOnly Property DueForCalibratorCalibration() As DueForCalibratorCalibrationClass
        Get
            Return _DueForCalibratorCalibration
        End Get
    End Property

    ReadOnly Property CertGeneration() As CertGenClass
        Get
            Return _CertGeneration
        End Get
    End Property

    ReadOnly Property AuditTrail() As AuditTrailClass
        Get
            Return _AuditTrail
        End Get
    End Property


    ReadOnly Property Calibration() As CalibrationClass
        Get
            Return _Calibration
        End Get
    End Property

    ReadOnly Property ExternalLinks() As ExternalLinksClass
        Get
            Return _ExternalLinks
        End Get
    End Property

    ''' <summary>
    ''' Accessor for the tools group, under the name as spelled here; it returns the same live
    ''' instance that the tool methods replace on each reload.
    ''' </summary>
    ReadOnly Property ExternaTools() As ExternalToolsClass
        Get
            Return _ExternalTools
        End Get
    End Property

#End Region

End Class
