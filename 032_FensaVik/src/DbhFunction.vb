' Declares one part of the DbhFunction data-access class, which inherits DbhBase and keeps
' collaborators passed in by its caller: a calibration-procedure handler, a data connection, UI
' text, an audit-trail embedder, several delegates and a change-management flag. Every constructor
' runs the parameterless one first, so InitializeComponent and InitializeCachedComponent always
' run before any collaborator is assigned. The OleDb command fields are declared WithEvents, so
' handlers for them can be attached with Handles clauses.
Imports ValleRo
Imports System.Collections.Generic
Imports ValleRo.xCalP
Imports ValleRo.AuditTrail
Imports GallaVik
Imports AldeNex
Imports ValleRo.Enum.PhaseChangeTypeEnum


Partial Public Class DbhFunction

    Inherits DbhBase

    ''' <summary>
    ''' Set only by the full constructor; it stays Nothing when either shorter constructor is used.
    ''' </summary>
    Private dbhCalProcedure As DbhCalProcedure
    Private auditTrailLog As IAuditTrailEmbedder
    Private getDueLimitDate As GetDueLimitDateDelegate
    Private uiText As IUIText

    ''' <summary>
    ''' These delegates let the caller supply the behaviour; this part of the class only stores
    ''' them.
    ''' </summary>
    Private CopyCalibrationPoints As CopyCalibrationPointsDelegate
    Private CopyCheckList As CopyCheckListDelegate

    Private ParentApprovalRequired As ParentApprovalRequiredDelegate

    ''' <summary>
    ''' Each command is declared WithEvents, so other code can handle its events through Handles
    ''' clauses.
    ''' </summary>
    Protected WithEvents cmdLinkFuncScaleToFunction As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetLinkedFuncExistingEntityCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetEntityCodeLinkedFunction As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertEntity As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetScaleIntervals As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetEValues As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDValues As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetScaleRanges As System.Data.OleDb.OleDbCommand

    Protected WithEvents cmdGetLastCalnDate As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateFuncStatus As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateFuncStatus2 As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFuncCheckedBy As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFunctionProcedureCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFunctionRelationShip As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetUserDefinedTrFuncPoints As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdDeleteUserDefinedTrFuncPoints As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertUserDefinedTrFuncPoint As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDevFuncCodeByPosFuncCode As OleDb.OleDbCommand
    Protected WithEvents cmdGetPosFuncCodeByDevFuncCode As OleDb.OleDbCommand
    Protected WithEvents cmdGetSetList As OleDb.OleDbCommand

    ' Defaults
    Protected WithEvents cmdUpdateProcedureDefaults As OleDb.OleDbCommand
    Protected WithEvents cmdSaveSwitchProcedureDefaults As OleDb.OleDbCommand

    ''' <summary>
    ''' Stores the bChangeManagement argument; it stays False unless the full constructor is used.
    ''' </summary>
    Private bChangeManagementOption As Boolean
    Private _getShowUtcOffset As GetShowUtcOffsetDelegate

    ''' <summary>
    ''' Full constructor used at run time; it is the only one that stores the dependencies.
    ''' </summary>
    Public Sub New(dbhCalProcedure As DbhCalProcedure,
                   dataConnection As IDataConnection,
                   uiText As IUIText,
                   getDueLimitDate As GetDueLimitDateDelegate,
                   CopyCalibrationPoints As CopyCalibrationPointsDelegate,
                   CopyCheckList As CopyCheckListDelegate,
                   auditTrailLog As IAuditTrailEmbedder,
                   bChangeManagement As Boolean,
                   approvalRequired As ParentApprovalRequiredDelegate,
                   getShowUtcOffset As GetShowUtcOffsetDelegate)

        ' Delegating first makes InitializeComponent and InitializeCachedComponent run before the
        ' fields below are set, so neither can rely on these dependencies being present.
        MyClass.New()

        ' MyClass makes this call use this class's own DataConnection member, even if a derived
        ' class overrides it.
        MyClass.DataConnection = dataConnection
        Me.uiText = uiText
        Me.auditTrailLog = auditTrailLog
        Me.getDueLimitDate = getDueLimitDate
        Me.CopyCalibrationPoints = CopyCalibrationPoints
        Me.CopyCheckList = CopyCheckList
        Me.dbhCalProcedure = dbhCalProcedure
        Me.ParentApprovalRequired = approvalRequired
        Me.bChangeManagementOption = bChangeManagement
        _getShowUtcOffset = getShowUtcOffset
    End Sub


    ''' <summary>
    ''' Designer-support constructor that registers the component with its container, so disposing
    ''' the container also disposes this object.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' The other two constructors start here, so both of them also run the initialization steps in
    ''' this order.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()
        InitializeCachedComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed members are released only when disposing is True; the base class is called in
        ' both cases.
        If disposing Then
            ' components can be Nothing if no designer components were created, so the check
            ' avoids a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdGetSubItemsForFunc As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdLinkEntityToFunction As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Unlike the other commands this is a CytaTor.TalbedexDbCommand, not an
    ''' OleDbCommand, so code that treats every command as OleDbCommand can't include it.
    ''' </summary>
    Friend WithEvents cmdGetSensorFamily As CytaTor.TalbedexDbCommand

    ''' <summary>
    ''' Declared here as OleDbCommand, like most of the other command fields in this part.
    ''' </summary>
    Protected WithEvents cmdGetFunctionCore As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetAutoCreatDevCodeFromPosCode As OleDb.OleDbCommand

End Class
