' Sets up DbIOResult as a designer component and declares the OleDb commands it works with. Every
' other constructor first chains to the parameterless one, which runs InitializeComponent. The
' eight-argument constructor then keeps the instrument, procedure, calibrator, position and device
' objects, two delegates and a connection string in fields. The container constructor instead
' registers the new instance with a container. The commands are WithEvents fields, so handlers for
' their events can be attached with Handles clauses.
Imports System.Data.OleDb
Imports ValtaRa.DataSources

Partial Public Class DbIOResult
    Inherits System.ComponentModel.Component

    'fields that come from other classes

    Protected WithEvents cmdUpdateResultLocking As OleDbCommand

    ''' <summary>
    ''' Keeps its initial value unless the eight-argument constructor is used, since neither other
    ''' constructor assigns it.
    ''' </summary>
    Dim _separateConnectionString As String = ""
    Protected WithEvents cmdSelectUserIDByCode As OleDbCommand

#Region " Dispose "

    ''' <summary>
    ''' Each argument is stored exactly as passed, with no Nothing checks, so a missing collaborator
    ''' or delegate only shows up where it is later used.
    ''' </summary>
    Public Sub New(dbioInstrument As DbIOInstrument, dbIOCalProcedure As DbIOCalProcedure, dbIOCalibrator As DbIOCalibrator,
                   dbIOPosition As DbIOPosition, dbIODevice As DbIODevice, separateConnectionString As String,
                   getMobileSecurityPlus As GetMobileSecurityPlusDelegate, objectTagDelegate As ObjectTagDelegate)
        ' In Visual Basic the chained Me.New call has to be the first statement, so designer
        ' initialization has always finished before any collaborator is assigned.
        Me.New()
        _dbioInstrument = dbioInstrument
        _dbIOCalProcedure = dbIOCalProcedure
        _dbIOCalibrator = dbIOCalibrator
        _dbIOPosition = dbIOPosition
        _dbIODevice = dbIODevice
        _objectTagDelegate = objectTagDelegate
        _separateConnectionString = separateConnectionString
        _getMobileSecurityPlus = getMobileSecurityPlus
    End Sub
    ''' <summary>
    ''' The instance is fully initialized before Container.Add runs, so passing Nothing throws a
    ''' NullReferenceException only after InitializeComponent has executed.
    ''' </summary>
    Public Sub New(Container As System.ComponentModel.IContainer)
        Me.New()
        ' Registering with the container means the container's own Dispose also disposes this
        ' component, which saves the owner from disposing it separately.
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows.Forms Component Designer.
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, so managed objects such as
        ' the components collection are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs in both cases, whether or not components existed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer

#End Region
    ''' <summary>
    ''' Declaring these commands WithEvents lets event handlers bind to whichever command object the
    ''' field currently holds; assigning a new object moves the handlers to it.
    ''' </summary>
    Protected WithEvents cmdInsertResultPoint As OleDb.OleDbCommand
    Protected WithEvents cmdInsertResult As OleDb.OleDbCommand
    Protected WithEvents cmdInsertEvent As OleDb.OleDbCommand
    Protected WithEvents cmdSelectNewEventCode As OleDb.OleDbCommand
    Protected WithEvents cmdSelectNewRepeatCode As OleDb.OleDbCommand
    Protected WithEvents cmdInsertPosHistory As OleDb.OleDbCommand
    Protected WithEvents cmdInsertFuncHistory As OleDb.OleDbCommand
    Protected WithEvents cmdInsertDeviceHistory As OleDb.OleDbCommand
    Protected WithEvents cmdSelectOrigDevice As OleDb.OleDbCommand
    Protected WithEvents cmdSelectOrigFunc As OleDb.OleDbCommand
    Protected WithEvents cmdSelectOrigCalProc As OleDb.OleDbCommand
    Protected WithEvents cmdInsertCalProcHistory As OleDb.OleDbCommand
    Protected WithEvents cmdInsertEntityHistory As OleDb.OleDbCommand
    Protected WithEvents cmdSelectUser As OleDb.OleDbCommand

    Protected WithEvents cmdInsertSwitchResultPoint As OleDb.OleDbCommand
    Protected WithEvents cmdSelectOrigPosition As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateCurFunc As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateCurProc As OleDb.OleDbCommand
    Protected WithEvents cmdInsertJoint As OleDb.OleDbCommand
    Protected WithEvents cmdSelecUserByCode As OleDb.OleDbCommand
    Protected WithEvents cmdSelectCalpoint As OleDb.OleDbCommand
    Protected WithEvents cmdInsertCalpointHistory As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateResult As OleDb.OleDbCommand
    Protected WithEvents cmdSelectElecSignature As OleDb.OleDbCommand
    Protected WithEvents cmdSelectOrigEntity As OleDb.OleDbCommand
    Protected WithEvents cmdSelectUserTitleByCode As OleDb.OleDbCommand
    Protected WithEvents cmdGetCertificateNumber As OleDb.OleDbCommand
    Protected WithEvents cmdSelectOrigCalProcNA As OleDb.OleDbCommand
    Protected WithEvents cmdDeviceInitCalDate As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateResultPoint As OleDb.OleDbCommand
    Protected WithEvents cmdGetRegularPointCodes As OleDb.OleDbCommand
    Protected WithEvents cmdGetSwitchPointCodes As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateSwitchPoint As OleDb.OleDbCommand
    Protected WithEvents cmdSelectAverageRepeats As OleDb.OleDbCommand
    Protected WithEvents cmdSelectAveragePoints As OleDb.OleDbCommand
    Protected WithEvents cmdInsertAveragePoint As OleDb.OleDbCommand
    Protected WithEvents cmdInsertOlderThanELVILIX27AveragePoint As OleDb.OleDbCommand
    Protected WithEvents cmdInsertAverageRepeat As OleDb.OleDbCommand
    Protected WithEvents cmdInsertAverageRepeatOldDatabase As OleDb.OleDbCommand
    Protected WithEvents elvilixSelectNewAverageRepeatCode As OleDb.OleDbCommand
    Protected WithEvents cmdInsertSwitchAveragePoint As OleDb.OleDbCommand
    Protected WithEvents cmdInsertOlderThanELVILIX27SwitchAveragePoint As OleDb.OleDbCommand
    Protected WithEvents cmdSelectSwitchAveragePoints As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateAverageRepeat As OleDb.OleDbCommand
    Protected WithEvents cmdGetAverageRepeatCodeByEventCode As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateAveragePoint As OleDb.OleDbCommand
    Protected WithEvents cmdUpdateSwitchAveragePoint As OleDb.OleDbCommand
    Protected WithEvents cmdSelectCalRepeatHistoryInRepeatOrder As OleDb.OleDbCommand
    Protected WithEvents cmdInsertScalePoint As OleDb.OleDbCommand
End Class
