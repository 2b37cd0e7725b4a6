' This part of the facade holds the device and production-line data accessors. Each one is built
' on its first request, receives the facade itself, and is then kept in a field for later
' requests.
#Region "Imports"

Imports System.Data.Common
Imports ValtaRa
Imports ValleRo

#End Region 'Imports

#Region "DAXX"

Partial Public Class FensaVikFacade
    Implements IFensaVikFacade

    ''' <summary>
    ''' Stays Nothing until the property below is first read, so an accessor is created only when it
    ''' is needed.
    ''' </summary>
    Private _DeviceDAX As IDeviceDAX
    Private ReadOnly Property _DeviceDaxX() As IDeviceDAX
        Get
            If _DeviceDAX Is Nothing Then
                _DeviceDAX = New DeviceDAX(Me)
            End If
            Return _DeviceDAX
        End Get
    End Property

    Private _ProdLineDax As IProdLineDAX
    Private ReadOnly Property _ProdLineDaxX() As IProdLineDAX
        Get
            If _ProdLineDax Is Nothing Then
                _ProdLineDax = New ProdLineDAX(Me)
            End If
            Return _ProdLineDax
        End Get
    End Property

End Class 'FensaVikFacade

#End Region 'DAXX
