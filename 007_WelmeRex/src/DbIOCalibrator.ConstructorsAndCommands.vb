' Builds the DbIOCalibrator component and declares its OleDb command fields, along with a set of
' manufacturer name strings and matching Boolean flags. Every constructor first runs the
' parameterless one, so InitializeComponent and then InitializeCachedComponent always run before
' anything else. Only after that does the DbIOQuantity overload store its argument in
' _dbIOQuantity, and only after that does the container overload register the component. Dispose
' releases the designer component list and then hands off to the base Component.
Option Explicit On
Option Strict On

Imports ValtaRa.BmAppDataDef
Imports CytaTor


Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    Public Sub New(ByVal dbIOQuantity As DbIOQuantity)
        ' MyClass.New calls this class's own parameterless constructor, not an overridden one, so
        ' both initialization calls finish before the quantity is stored.
        MyClass.New()

        _dbIOQuantity = dbIOQuantity
    End Sub 'New

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Chaining first means the component is fully initialized before a container can see it.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()
        ' Runs second on every construction path, after the designer initialization.
        InitializeCachedComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are disposed only on an explicit Dispose call (disposing True), not
        ' during finalization. The base Dispose runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer


#End Region

#Region " internal objects"

#End Region

#Region " Commands"

    'Module/Instrument

    Protected WithEvents cmdGetModModelCodeUsingManufacturer As OleDb.OleDbCommand
    ''' <summary>
    ''' WithEvents lets methods bind to these commands' events through Handles clauses. Protected
    ''' fields are reachable from derived classes. The three Private ones (cmdGetCalCodeFromCalID,
    ''' cmdGetCalibratorFromModelAndSn, cmdGetExtModuleFromModelAndSn) can be reached only from
    ''' DbIOCalibrator itself.
    ''' </summary>
    Protected WithEvents cmdGetCalModelCodeUsingManufacturer As OleDb.OleDbCommand

    Protected WithEvents cmdSelectModuleSpecsByCalModule As OleDb.OleDbCommand
    Private WithEvents cmdGetCalCodeFromCalID As OleDb.OleDbCommand
    Protected WithEvents cmdAddCalibrator As OleDb.OleDbCommand
    Protected WithEvents cmdAddModule As OleDb.OleDbCommand
    Protected WithEvents cmdAddCalibratorAccessibility As OleDb.OleDbCommand
    Protected WithEvents cmdGetCalibratorAccessibility As OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleAccessability As OleDb.OleDbCommand
    Protected WithEvents cmdAddModuleAccessability As OleDb.OleDbCommand
    Protected WithEvents cmdGetLastCalCode As OleDb.OleDbCommand
    Protected WithEvents cmdGetCalModelCode As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateCalCode As OleDb.OleDbCommand
    Private WithEvents cmdGetCalibratorFromModelAndSn As OleDb.OleDbCommand
    Protected WithEvents cmdGetModModelCode As OleDb.OleDbCommand
    Protected WithEvents cmdGetLastModCode As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateModCode As OleDb.OleDbCommand
    Protected WithEvents cmdGetRefSensorModelCode As OleDb.OleDbCommand
    Protected WithEvents cmdGetExternal As OleDb.OleDbCommand
    Protected WithEvents cmdGetCalModule As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateCalibrator As OleDb.OleDbCommand
    Private WithEvents cmdGetExtModuleFromModelAndSn As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateNewestMod As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateNewestCal As OleDb.OleDbCommand
    Protected WithEvents cmdInsertCalModule As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateCalModule As OleDb.OleDbCommand

    Protected WithEvents cmdGetCalibCode As OleDb.OleDbCommand

    Protected WithEvents cmdGetCalByCode As OleDb.OleDbCommand

    Protected WithEvents cmdAddCalibratorModel As OleDb.OleDbCommand
    Protected WithEvents cmdAddModuleModel As OleDb.OleDbCommand

    Protected WithEvents cmdGetCalibratorModelCode As OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleModelCode As OleDb.OleDbCommand
    Protected WithEvents cmdAddCalibratorAndModuleModelLink As OleDb.OleDbCommand
    Protected WithEvents cmdModelLinkExist As OleDb.OleDbCommand

    Protected WithEvents cmdAddModuleSpec As OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleSpecsCode As OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleModelCodeWithoutManufacturer As OleDb.OleDbCommand
    Protected WithEvents cmdGetCalActiveStatus As OleDb.OleDbCommand
    Protected WithEvents cmdGetModActiveStatus As OleDb.OleDbCommand

    Protected WithEvents cmdGetCalibratorDatesAndInterval As OleDb.OleDbCommand
    Protected WithEvents cmdGetModuleDatesIntervalAutomaticSpecs As OleDb.OleDbCommand
#End Region

#Region " Included log entries"
#End Region

#Region " Manufacturer Names"
    ''' <summary>
    ''' These start as empty strings rather than Nothing, so calling a String instance method on one
    ''' before it is assigned does not throw a null reference.
    ''' </summary>
    Private _sBxManufacturer As String = ""
    Private _sFlukeManufacturer As String = ""
    Private _sDruckManufacturer As String = ""
    Private _sOmegaManufacturer As String = ""
#End Region

#Region " Adapted to models"
    ''' <summary>
    ''' Each flag starts False. Each one pairs by name with one of the manufacturer strings above.
    ''' </summary>
    Private _bBxAdapted As Boolean = False
    Private _bFlukeAdapted As Boolean = False
    Private _bDruckAdapted As Boolean = False
    Private _bOmegaAdapted As Boolean = False
#End Region

End Class
