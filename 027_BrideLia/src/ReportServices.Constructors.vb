Option Explicit On
Option Strict On
Imports System.Data.OleDb
Imports ValleRo
Imports FensaVik
Imports ValtaRa
Imports PrivoTia
Imports SelsaRel
Imports ElreTix
Imports DbHistoryClasses

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

#Region "Private/Friend member variables"

#Region "Shared Commands"

#End Region


#Region "Regular/UserDefined/Switch Reports..."

#End Region

#Region "User-defined transfer function points"

#End Region


#End Region

#Region "Parameters"
#Region "Site-specific reports"

#End Region

#End Region '^Parameters

    ''' <summary>
    ''' Unlike the parameters above, these flags are not ReadOnly. They start as False on every
    ''' constructor path and can change after construction.
    ''' </summary>
    Private _bUserDefinedTrFuncPoints As Boolean = False

    Private _bShowAllReferenceDates As Boolean = False

#Region " Windows Form Designer generated code "

    'Required by the Component Designer
    Public Sub New(sPlantSeparator As String, uiTextAsFound As String, uiTextAsLeft As String, uiTextAVG As String, showAverage As Boolean, appSettings As AppSettings, readingStatusText As GetReadingStatusTextDelegate)
        ' All constructors chain to the parameterless one, so the designer commands and the cached
        ' commands already exist before these report settings are stored.
        MyClass.New()
        ' These ReadOnly fields can only be assigned in a constructor, so the separator and labels
        ' stay fixed for the lifetime of the component.
        _sPlantSeparator = sPlantSeparator
        _uiTextAsFound = uiTextAsFound
        _uiTextAsLeft = uiTextAsLeft
        _uiTextAVG = uiTextAVG
        _ShowAverage = showAverage
        _appSettings = appSettings
        _readingStatusText = readingStatusText
    End Sub

    ''' <summary>
    ''' Dedicated Constructor for Dummy Setups
    ''' </summary>
    Public Sub New(appSettings As AppSettings)
        ' Only the application settings are set on this path. The plant separator and the
        ' as-found, as-left and average labels stay Nothing.
        MyClass.New()

        _appSettings = appSettings
    End Sub

    'Required by the Component Designer
    Public Sub New(Container As System.ComponentModel.IContainer)
        ' Initialization finishes before the component joins the container, which then disposes it
        ' along with its other members. A Nothing container raises an exception only after
        ' initialization has run.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    'NOTE: Component overrides Dispose to clean up the component list.
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        ' Every constructor reaches this call, so the cached commands are set up on each path, and
        ' always after the designer-created commands.
        InitializeCachedComponent()

    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Managed members are released only on an explicit Dispose. When called from the finalizer
        ' (disposing False), they may already be finalized and must not be touched.
        If disposing Then
            'Required by the Component Designer
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        ' The base Dispose runs on both paths and comes last, after this class has released its
        ' own members.
        MyBase.Dispose(disposing)
    End Sub

    'Component overrides dispose to clean up the component list.

#Region "Regular/UserDefined/Switch Reports..."

#End Region
#End Region

End Class
