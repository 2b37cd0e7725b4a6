' Builds the device queries offered in the query list. GetObjects returns one instance of each of
' four query types, and GetDefaultQuery picks one of them from run parameters or the default set
' in the application settings. Both read UI text and settings through the session, so it must be
' set before either is called.
Option Strict On

Imports System.Collections
Imports ElreTix.Device
Imports ValleRo.Constants

Namespace DataAware

    Public Class DevQueryList
        Inherits ListBase

#Region "Constructors & Destructors"


        Public Sub New()
            MyBase.New()
        End Sub

#End Region

#Region "ListBase"


        'Make all initial queries available in the function query
        Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
            ' The base call only writes a trace line, and its Nothing result is discarded.
            MyBase.GetObjects()

            Dim l As New ArrayList
            l.Add(New QueryFreeDevices(Me._session.UIText))
            l.Add(New QueryAllDevices(Me._session.UIText))
            l.Add(New QueryDevDueForCal(Me._session.AppSettings.GetFuncDueLimitDate, Me._session.UIText))
            l.Add(New QueryDevDueWithin(Me._session.UIText))
            ' The array is typed QueryBase and is returned as the Base array the interface
            ' expects.
            Return DirectCast(l.ToArray(GetType(ValleRo.RenleRo.QueryBase)), ValleRo.RenleRo.QueryBase())
        End Function

        Public Function GetDefaultQuery() As ValleRo.RenleRo.QueryBase

            ' A device ID passed as a run parameter overrides the configured default and selects
            ' the all-devices query.
            If ValleRo.RunWithParametersClass.ParametersUsed And ValleRo.RunWithParametersClass.DeviceID <> "" Then
                Return New QueryAllDevices(Me._session.UIText)
            Else
                Select Case Me.Session.AppSettings.GeneralSettings.DefaultDevQuery

                    Case DefaultDevQueryTypes.AllDevices
                        Return New QueryAllDevices(Me._session.UIText)
                    Case DefaultDevQueryTypes.FreeDevices
                        Return New QueryFreeDevices(Me._session.UIText)
                    Case DefaultDevQueryTypes.DevDueForCalibration
                        Return New QueryDevDueForCal(Me._session.AppSettings.GetFuncDueLimitDate, Me._session.UIText)
                    Case DefaultDevQueryTypes.DevDueWithin
                        Return New QueryDevDueWithin(Me._session.UIText)
                End Select
            End If

            ' Reached only when DefaultDevQuery matches none of the four cases, so callers must
            ' handle Nothing.
            Return Nothing
        End Function

#End Region

    End Class
End Namespace
