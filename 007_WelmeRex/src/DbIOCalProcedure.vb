' Partial data-access component for calibration procedures, built on OLE DB. It keeps a connection
' and a set of command objects for calibration points, procedure codes, checklists, work-order
' status and procedure updates, plus references to three other DbIO components. Every constructor
' ends up running the parameterless one, which calls InitializeComponent before any other setup.
' The collaborator fields are set only by the four-argument constructor. Dispose releases the
' designer container, and the container constructor registers this component with its owner.
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports TalbedexAppData
Imports ValtaRa
Imports ValtaRa.EConfigurationObjectType
Imports ValtaRa.ValleRo
Imports ValleRo.clsSession
Imports TalbedexLang.LangRecordSet
Imports TalbedexLang.LangRecord
Imports TalbedexLang.LangObject

Partial Public Class DbIOCalProcedure
    Inherits System.ComponentModel.Component
    ''' <summary>
    ''' These three collaborators are assigned only by the four-argument constructor; with the other
    ''' constructors they stay Nothing.
    ''' </summary>
    Private _dbIOCalibrator As DbIOCalibrator
    Private _dbIOQuantity As DbIOQuantity
    Private _dbIOGeneral As DbIOGeneral

#Region " Component Designer generated code "

    Public Sub New(ByVal dbIOInstrument As DbIOInstrument, _
                   ByVal dbIOCalibrator As DbIOCalibrator, _
                   ByVal dbIOQuantity As DbIOQuantity, _
                   ByVal dbIOGeneral As DbIOGeneral)
        ' Chaining to the parameterless constructor runs InitializeComponent first, so the
        ' collaborator fields are assigned to an already initialized component.
        MyClass.New()
        _dbIOCalibrator = dbIOCalibrator
        _dbIOQuantity = dbIOQuantity
        _dbIOGeneral = dbIOGeneral
    End Sub

    ''' <summary>
    ''' Used when the component is placed in a designer container; after the shared initialization
    ''' it adds itself so the container controls its lifetime.
    ''' </summary>
    Protected Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed child components are released only on an explicit Dispose (disposing True); on
        ' the finalizer path they are left alone, and the base Dispose always runs afterwards.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Access levels differ per command: Protected commands are usable from derived classes, Friend
    ''' ones from the whole assembly, and Private ones (such as the save commands) only inside this
    ''' class.
    ''' </summary>
    Protected WithEvents cmdSelectCalPoints As System.Data.OleDb.OleDbCommand
    Private WithEvents cmdSaveCalPoints As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertProc As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCalprocCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetMaxCalprocCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFuncCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDevFuncCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateProcedure As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdDeleteCalPoints As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdActivePosDev As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateXmtrProcedureFromPDA As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateProcedureNote As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateAfterNote As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateScaleProcedureFromPDA As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdSelectCalPointsHistory As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdDeleteUFVisibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateSwitchProcedureFromPDA As System.Data.OleDb.OleDbCommand

    ''' <summary>
    ''' Starts as Nothing, so any code reading it must handle the case where no transaction has been
    ''' assigned yet.
    ''' </summary>
    Private _ftTransaction As OleDb.OleDbTransaction = Nothing

    ''' <summary>
    ''' Instance string fields with default text "Closes" and "Opens"; as non-constant fields they
    ''' can be reassigned per instance.
    ''' </summary>
    Private _switchClose As String = "Closes"
    Private _switchOpen As String = "Opens"

    Protected WithEvents cmdInsertRecommendedCalibrators As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateBxProcedure As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetUserDefinedSensor As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetCheckListGroups As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetCheckListItems As System.Data.OleDb.OleDbCommand
    Private WithEvents cmdSaveCheckListGroup As System.Data.OleDb.OleDbCommand
    Private WithEvents cmdSaveCheckListItem As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdSelectLastCheckListGroup As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetWorkorderStatus As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdSetWorkorderStatus As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetEventCodesForSavedPosCalibrations As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetEventCodesForSavedDevCalibrations As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdSetProcedureWONumberHistory As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetPosFuncCodeByProcCode As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetProcedureCodeByFuncCode As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdUpdateCheckListProcedureFromCI As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetProcedureCodesByFuncCode As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdUpdateProcedureInterval As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Declared like the other commands; its setup happens in InitializeComponent, not in this part
    ''' of the class.
    ''' </summary>
    Protected WithEvents cmdGetInitCalDate As System.Data.OleDb.OleDbCommand

#End Region

End Class
