' Declares two delegate signatures built around a CalnRepeatResult, and keeps each unit label
' level with its value text box. Whenever one of these boxes moves, its LocationChanged handler
' copies the box's Top to its matching label. No realignment happens while the _bInit flag is set.
' Only the vertical position is copied, so each label keeps its own horizontal placement.
Imports ValtaRa
Imports ValleRo
Imports ElreTix
Imports NorleRen
Imports RalvaRa
Imports SelsaRel

Namespace DataForm
Partial Public Class ResultProperties
    Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' Besides the repeat result, a matching method takes a CalnProcedure and an Average flag.
    ''' </summary>
    Public Delegate Sub SetGridDataDelegate(ByVal repeat As CalnRepeatResult, ByVal calnProc As CalnProcedure, Average As Boolean)
    Public Delegate Sub UpdateResultsDelegate(ByVal repeat As CalnRepeatResult)

    Private Sub txtDevTemp_LocationChanged(sender As Object, e As EventArgs) Handles txtDevTemp.LocationChanged
        ' While _bInit is True, moves are ignored, so the label stays where it was until a later
        ' move occurs after the flag clears.
        If _bInit Then Exit Sub
        txtTempUnit1.Top = txtDevTemp.Top
    End Sub


    Private Sub txtInCalTemp_LocationChanged(sender As Object, e As EventArgs) Handles txtInCalTemp.LocationChanged
        If _bInit Then Exit Sub
        txtTempUnit2.Top = txtInCalTemp.Top
    End Sub

    Private Sub txtOutCalTemp_LocationChanged(sender As Object, e As EventArgs) Handles txtOutCalTemp.LocationChanged
        If _bInit Then Exit Sub
        txtTempUnit3.Top = txtOutCalTemp.Top
    End Sub

    Private Sub txtRJTemp_LocationChanged(sender As Object, e As EventArgs) Handles txtRJTemp.LocationChanged
        If _bInit Then Exit Sub
        txtTempUnit4.Top = txtRJTemp.Top
    End Sub

    Private Sub txtEnvTemp2_LocationChanged(sender As Object, e As EventArgs) Handles txtEnvTemp2.LocationChanged
        If _bInit Then Exit Sub
        txtTempUnit5.Top = txtEnvTemp2.Top
    End Sub

    Private Sub txtWorkTime_LocationChanged(sender As Object, e As EventArgs) Handles txtWorkTime.LocationChanged
        If _bInit Then Exit Sub
        ' The time-spent label follows the work-time box the same way the temperature unit labels
        ' follow theirs.
        lblTimeSpentUnit.Top = txtWorkTime.Top
    End Sub


  End Class
End Namespace
