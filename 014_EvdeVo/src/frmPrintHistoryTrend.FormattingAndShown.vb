' Builds numeric format strings and error-unit labels for the history trend printout, and starts
' the slow data load once the form is shown. The unit label depends on the error-type and
' event-class codes and on the form's calibration units and reference side.
Imports System.Math
Imports combit.ListLabel20
Imports System.Data.OleDb
Imports FenlaTec.BxbCtrlDataAware
Imports TalbedexLang

Partial Public Class frmPrintHistoryTrend
    Inherits frmBase

    Public Function SetFormatString(val As ValtaRa.Value) As String
        'Forming the formatstring regarding the resolution of the given number
        Dim nResolution As Integer = val.Resolution

        ' Resolution is clamped to 2..5, so the pattern has two to five zeros after the point;
        ' e.g. resolution 0 gives "0.00", 3 gives "0.000", 7 gives "0.00000".
        If nResolution < 2 Then
            nResolution = 2
        End If

        If nResolution > 5 Then
            nResolution = 5
        End If

        Dim sFormatString As String = "0."
        For nIndex As Integer = 1 To nResolution
            sFormatString &= "0"
        Next

        Return sFormatString
    End Function

    Public Function GetErrTypeUnit(ErrorTypeCode As Integer, EventClassCode As Integer) As String
        Dim sResult As String = ""

        ' Codes outside -200 to -205 return an empty string; -201 to -205 fetch translated
        ' relative-unit text with an English fallback.
        Select Case ErrorTypeCode
            Case -200
                If EventClassCode = 2 Then  	' ECL_CALIBRATION_VERIFICATION
                    sResult = Me.CalInputUnit
                Else
                    If Me.CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT Then 	' 1 -> input (default), 2 -> output
                        sResult = Me.CalOutputUnit
                    Else
                        sResult = Me.CalInputUnit
                    End If
                End If

            Case -201
                sResult = LangMan.GetuniversalText("CBO-FORMULA-201", "% of span")
            Case -202
                sResult = LangMan.GetuniversalText("CBO-FORMULA-202", "% of reading")
            Case -203
                sResult = LangMan.GetuniversalText("CBO-FORMULA-203", "% of rate")
            Case -204
                sResult = LangMan.GetuniversalText("CBO-FORMULA-204", "% of load")
            Case -205
                sResult = LangMan.GetuniversalText("CBO-FORMULA-205", "% of accuracy class limit")
        End Select

        Return sResult

    End Function

    Private Sub frmPrintHistoryTrend_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Painting first lets the form appear before InitializeVariables blocks the UI thread.
        Me.Refresh()

        Me.Cursor = Cursors.WaitCursor
        Me.InitializeVariables() 'needs long time to load data
        Me.Cursor = Cursors.Default
    End Sub

    Private Function IsCombinedError(dRejectRelativeError As Double, dRejectConstantError As Double) As Boolean
        ' True only when both the relative and constant reject errors are nonzero.
        If dRejectConstantError <> 0.0 And dRejectRelativeError <> 0.0 Then
            Return True
        End If
        If dRejectConstantError <> 0.0 And dRejectRelativeError <> 0.0 Then
            Return True
        End If

        Return False

    End Function

End Class
