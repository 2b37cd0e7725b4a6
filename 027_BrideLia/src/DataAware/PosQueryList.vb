' Supplies the query choices for the position tree. GetObjects builds a fixed set of four position
' queries, each made with the session's UI text. GetDefaultQuery picks the query to start with: a
' parameter run naming a position overrides the stored default, and otherwise the general settings
' decide.
Imports System.Data.OleDb
Imports FensaVik
Imports ElreTix
Imports ElreTix.Position
Imports ValleRo
Imports ValleRo.RenleRo

Namespace DataAware
Public Class PosQueryList
    Inherits ListBase

    Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
        Dim tmpAl As New ArrayList

        MyBase.GetObjects()

        tmpAl.Add(New QueryAllPositions(_session.UIText))
        tmpAl.Add(New QueryFreePositions(_session.UIText))
        tmpAl.Add(New QueryDueForCal(Me.Session.AppSettings.GetFuncDueLimitDate, _session.UIText))
        tmpAl.Add(New QueryDueWithin(_session.UIText))

        Return CType(tmpAl.ToArray(GetType(RenleRo.QueryBase)), RenleRo.QueryBase())
    End Function

    Public Function GetDefaultQuery() As RenleRo.QueryBase
        Dim gs As AppSettings.GeneralSettingsClass

        ' A parameter run that names a position ID always starts from the all-positions query and
        ' ignores the stored default.
        If RunWithParametersClass.ParametersUsed And RunWithParametersClass.PositionID <> "" Then
            Return New QueryAllPositions(_session.UIText)
        End If

        gs = Me.Session.AppSettings.GeneralSettings

        With gs
            Select Case .DefaultPosQuery
                Case ePosDefQuery.AllPositions
                    Return New QueryAllPositions(_session.UIText)
                Case ePosDefQuery.FreePositions
                    Return New QueryFreePositions(_session.UIText)
                Case ePosDefQuery.DueForCal
                    Return New QueryDueForCal(Me.Session.AppSettings.GetFuncDueLimitDate, _session.UIText)
                Case ePosDefQuery.DueWithin
                    Return New QueryDueWithin(_session.UIText)
            End Select
        End With

        ' A DefaultPosQuery value outside the four handled cases yields Nothing, so callers must
        ' check the result.
        Return Nothing
    End Function
End Class
End Namespace
