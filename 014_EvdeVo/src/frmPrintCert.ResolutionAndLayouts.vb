Option Explicit On

Imports combit.ListLabel20
Imports ValleRo.BxData
Imports ValleRo

Partial Public Class frmPrintCert
    Inherits EvdeVo.frmBase

#Region "Class variables"

#End Region 'Class variables


#Region "Static Functions"

    ''' <summary>
    ''' Checks name to see if it contains Repeat1 or Repeat2.
    ''' Removes that text if found.
    ''' Uses searchField as field name. Finds the field in variablesArray (or in resultArray if given)
    ''' and returns its value as the property resolution.
    ''' Returns False if the field is not found or its value is empty.
    ''' </summary>
    ''' <param name="sName">name of field needing resolution searched for</param>
    ''' <returns>returns False if the field is not found or its value is empty.
    ''' returns True otherwise, with propertyResolution set to the value of the resolution</returns>
    Private Function PropertyResolutionExists(ByVal sName As String, ByRef propertyResolution As Integer, Optional ByVal resultArray() As RecordObj = Nothing) As Boolean

        Dim searchField As String = ""


        ' The test looks for "Repeat1" but only "Repeat1." with the dot is removed, so a name
        ' without the dot passes through unchanged. A name holding both prefixes loses only
        ' "Repeat1.".
        If sName.Contains("Repeat1") Then
            searchField = sName.Replace("Repeat1.", "")
        ElseIf sName.Contains("Repeat2") Then
            searchField = sName.Replace("Repeat2.", "")
        Else
            searchField = sName
        End If

        '************ special handling to deal with name in report ************
        If searchField.Contains("SWSTDDEVOFAVERAGESETPOINT") Then
            ' Only the first matching long name is shortened, because each test is an ElseIf; a
            ' name holding two long forms keeps the later one unchanged.
            searchField = searchField.Replace("SWSTDDEVOFAVERAGESETPOINT", "SWSTDDEVOFAVGSETPOINT")
        ElseIf searchField.Contains("SWSTDDEVOFAVERAGERESETPOINT") Then
            searchField = searchField.Replace("SWSTDDEVOFAVERAGERESETPOINT", "SWSTDDEVOFAVGRESETPOINT")
        ElseIf searchField.Contains("SWSTDDEVOFAVERAGEDEADBAND") Then
            searchField = searchField.Replace("SWSTDDEVOFAVERAGEDEADBAND", "SWSTDDEVOFAVGDEADBAND")
        ElseIf searchField.Contains("SCAREPEATABILITYSTDDEVIATION") Then
            searchField = searchField.Replace("SCAREPEATABILITYSTDDEVIATION", "SCAREPEATABILITYSTDDEV")
        ElseIf searchField.Contains("SCAMINIMUMWEIGHTSTDDEVIATION") Then
            searchField = searchField.Replace("SCAMINIMUMWEIGHTSTDDEVIATION", "SCAMINWEIGHTSTDDEV")
        ElseIf searchField.Contains("SCAMINIMUMWEIGHTUNCERTAINTY") Then
            searchField = searchField.Replace("SCAMINIMUMWEIGHTUNCERTAINTY", "SCAMINWEIGHTUNCERT")
            '*************************************************************************************************
            '******************************** Barometer *****************************
        ElseIf searchField.Contains("ABSOLUTESTDDEVIATIONOFAVERAGE") Then
            searchField = searchField.Replace("ABSOLUTESTDDEVIATIONOFAVERAGE", "ABSOLUTESTDDEVOFAVG")
        ElseIf searchField.Contains("ABSOLUTESETSTDDEVIATION") Then
            searchField = searchField.Replace("ABSOLUTESETSTDDEVIATION", "ABSOLUTESETSTDDEV")
        ElseIf searchField.Contains("ABSOLUTESETSTDDEVOFAVERAGE") Then
            searchField = searchField.Replace("ABSOLUTESETSTDDEVOFAVERAGE", "ABSOLUTESETSTDDEVOFAVG")
        ElseIf searchField.Contains("ABSOLUTERESETSTDDEVIATION") Then
            searchField = searchField.Replace("ABSOLUTERESETSTDDEVIATION", "ABSOLUTERESETSTDDEV")
        ElseIf searchField.Contains("ABSOLUTERESETSTDDEVOFAVERAGE") Then
            searchField = searchField.Replace("ABSOLUTERESETSTDDEVOFAVERAGE", "ABSOLUTERESETSTDDEVOFAVG")
            '*************************************************************************************************
        End If


        Dim recordObjPropertyResolution As ValleRo.BxData.RecordObj = Nothing
        ' When resultArray is given, variablesArray is not searched at all. If it is not given,
        ' variablesArray must already be filled, or Where throws. With duplicate names, the first
        ' match wins.
        If resultArray Is Nothing Then
            'find the propery resolution for the name in the variables
            recordObjPropertyResolution = variablesArray.Where(Function(r) r.Field = searchField).FirstOrDefault
        Else
            'find the propery resolution for the name in the results
            recordObjPropertyResolution = resultArray.Where(Function(r) r.Field = searchField).FirstOrDefault
        End If

        'find the value record that matches the propery name
        If recordObjPropertyResolution Is Nothing OrElse String.IsNullOrEmpty(recordObjPropertyResolution.Value.ToString) Then
            ' Integer.MinValue marks "no resolution"; callers must check the return value before
            ' using propertyResolution.
            propertyResolution = Integer.MinValue
            Return False
        Else
            ' The value must convert to an integer, or CInt throws. A fractional value rounds to
            ' even, for example "2.5" gives 2 and "3.5" gives 4.
            propertyResolution = CInt(recordObjPropertyResolution.Value)
            Return True
        End If
    End Function

#End Region 'Static Functions

#Region "Class Properties"

#End Region 'Class Properties

#Region "Private Subs"

#End Region 'Private Subs

#Region "rptBase Overrides"

#End Region 'rptBase Overrides

#Region "frmBase Overrides "


    Public Overrides Sub NewLayout()

       NewLayout(ReportTypes.CERTIFICATE, reportLayoutServices.GetCertificateList(), ".lst")

    End Sub 'NewLayout

    Public Overrides Sub DeleteLayout()

        'Delete the selected Layout and refresh the layout list
        If DisplayDeleteLayoutDlg() Then
            ' The list is refreshed only when the delete dialog reports that a layout was deleted.
            RefreshLayoutNameList(reportLayoutServices.GetCertificateList())
        End If

    End Sub

    Public Overrides Sub RenameLayout()
        RenameLayout(ReportTypes.CERTIFICATE, reportLayoutServices.GetCertificateList(), ".lst")

        ' The list is refreshed after every rename attempt, including one that changed nothing.
        RefreshLayoutNameList(reportLayoutServices.GetCertificateList())

    End Sub

#End Region 'frmBase Overrides

End Class 'frmPrintCert
