' A designer-style component holding one OleDb connection and a large set of OleDb command
' objects, together with references to a quantity helper and a calibrator helper and a transaction
' slot. Every constructor chains to the parameterless one, so InitializeComponent runs before any
' collaborator is stored or the component joins a container. The transaction field starts empty,
' and subscribers can listen to OnDataChangedEvent, whose signature comes from
' OnDataChangedEventDelegate.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Imports BwDbCache.DBCacheLib
Imports ValtaRa.AppDataLib
Imports ValleRo.GlobalConst
Imports ValleRoExt.GlobalConstLinq
Imports AldeNex.AppAuxLib
Imports TalbedexLang.GlobalRes
Imports AldeNex
Imports TalbedexLang

Partial Public Class DbIOInstrument
	Inherits System.ComponentModel.Component

    Public Event OnDataChangedEvent As OnDataChangedEventDelegate

#Region " COMPONENT GENERATED CODE "

    ''' <summary>
    ''' Builds a component already linked to its quantity and calibrator collaborators, after the
    ''' designer initialization has set up the connection and commands.
    ''' </summary>
    Public Sub New(ByVal dbIOQuantity As DbIOQuantity, ByVal dbIOCalibrator As DbIOCalibrator, ByVal dbIODevice As DbIODevice)

        ' MyClass.New calls this class's own parameterless constructor even when a derived class
        ' overrides members, so InitializeComponent has finished before the two collaborator
        ' fields are assigned below.
        MyClass.New()

        _dbIOQuantity = dbIOQuantity
        _dbIOCalibrator = dbIOCalibrator

    End Sub

	''' <summary>
	''' Used when the component is placed on a designer surface; adding it to the container ties its
	''' disposal to the container's, so disposing the container also disposes this component.
	''' </summary>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyClass.New()

		'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

	Public Sub New()
		MyBase.New()

		'This call is used by the Component Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.

	End Sub

	'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on the explicit Dispose path; during finalization
        ' (disposing False) other managed objects may already be gone, so they are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the Component base class can finish its own cleanup
        ' and raise its disposed notification.
        MyBase.Dispose(disposing)
    End Sub

	'Required by the Component Designer
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' Friend with WithEvents lets code in the same assembly reach the connection and lets handlers
	''' bind to its events through Handles clauses.
	''' </summary>
	Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
	''' <summary>
	''' The command fields are Protected so derived classes can run or reconfigure them, and
	''' WithEvents lets their events be handled declaratively.
	''' </summary>
	Protected WithEvents cmdSelectPosDevJoin As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdIsDevFunc As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDevFuncForPosFunc As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosDevCodeByDevice As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFuncCodesByPosCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertFunction As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFuncByDevCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFuncByPosCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertEntity As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdSaveDownloadedInstr As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosDevData As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdDeleteDownloadedInstr As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetSFamilybySType As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertJoint As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosCodeByPosID As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosDevCodeByPosDevID As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosIdbyDevIDAndChannelNumber As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertSensorType As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetSensorTypeCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateEntity As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFreeDevData As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDevCodeByDevID As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDevCodeByDevIDandChannel As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdIsFreeFieldVisible As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateDigitalEntity As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateDigitalInstrumentData As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateEntityFromPDAandCI As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertFunctionTemplate As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetLastAddedFuncCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertFuncScale As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateFuncScale As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPlantPathForPosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPlantTag As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetUserDefinedTrFuncPoints As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdSaveDownloadedInstrumentCI As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdDeleteDownloadedInstrCI As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosDevDataCI As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertUserDefinedTrFuncPoint As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdDeleteUserDefinedCalPoints As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCustomSensorByValue As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFuncTemplateByAbbreviation As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetBCPIKList As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosMaxChannelNumber As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDevMaxChannelNumber As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' These three commands are Friend rather than Protected, so other types in the same assembly
    ''' can reach them directly, unlike their siblings.
    ''' </summary>
    Friend WithEvents cmdGetDevProcCodeByPosProcCode As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetPosProcCodeByDevProcCode As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetPosDevCodeByPosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetUserDefinedTrFuncPointsHistory As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosDevIDbyBCPIK As System.Data.OleDb.OleDbCommand

#End Region

    ''' <summary>
    ''' Collaborator references set only by the three-argument constructor; with the other
    ''' constructors both stay Nothing.
    ''' </summary>
    Private _dbIOQuantity As DbIOQuantity
    Private _dbIOCalibrator As DbIOCalibrator
    ''' <summary>
    ''' Starts as Nothing, so no transaction is attached until code assigns one to this field.
    ''' </summary>
    Private _ftTransaction As System.Data.OleDb.OleDbTransaction = Nothing

End Class
