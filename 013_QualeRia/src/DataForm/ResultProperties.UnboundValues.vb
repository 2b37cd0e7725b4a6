' Moves eight numeric readings between the form's text boxes, their Value objects and the unbound
' columns CALREPEATHISTORY and CALREPEATAVERAGE rows share. BxHandleUnboundData loads a Value per
' reading from either table. BxRequestUnboundValue writes the reading and its resolution back for
' CALREPEATHISTORY only, and only when the matching text box is not blank. The two friendly-value
' overrides build one display string per reading and per old reading, gated by one-shot _AT flags,
' and hand other fields to the base class. FieldReferenceFromNumericalControls binds the eight
' boxes to their column ids, or unbinds them all.
Imports ValtaRa

Namespace DataForm

Partial Public Class ResultProperties
    Inherits RenmeNia.DtViewBase

#Region "Numerical value handling"

    ''' <summary>
    ''' Each BxFieldId names the column a box is tied to; note txtEnvTemp2 pairs with ENVTEMPAFTER,
    ''' the same column envTemp2Value serves below, so renaming one side means renaming the other.
    ''' </summary>
    Public Sub FieldReferenceFromNumericalControls(Optional ByVal bClear As Boolean = False)

        ' With bClear True every box gets an empty id, detaching all eight at once; the default
        ' False sets the full mapping again.
        If bClear Then
            txtEnvTemp.BxFieldId = ""
            txtEnvTemp2.BxFieldId = ""
            txtDevTemp.BxFieldId = ""
            txtInCalTemp.BxFieldId = ""
            txtOutCalTemp.BxFieldId = ""
            txtEnvHumi.BxFieldId = ""
            txtEnvPress.BxFieldId = ""
            txtRJTemp.BxFieldId = ""

        Else
            txtEnvTemp.BxFieldId = "ENVTEMP"
            txtDevTemp.BxFieldId = "DEVTEMP"
            txtEnvTemp2.BxFieldId = "ENVTEMPAFTER"
            txtInCalTemp.BxFieldId = "ICALIBTEMP"
            txtOutCalTemp.BxFieldId = "OCALIBTEMP"
            txtEnvHumi.BxFieldId = "ENVHUMI"
            txtEnvPress.BxFieldId = "ENVPRESSURE"
            txtRJTemp.BxFieldId = "RJTEMP"
        End If
    End Sub

    ''' <summary>
    ''' Each reading column replaces its Value with a new one built from the Double and the form's
    ''' _IsRoundAwayFromZero flag, while each RESOL column only sets Resolution on the Value already
    ''' held. The reading must therefore be handled before its RESOL column, or the resolution lands
    ''' on the previous Value and is dropped when the reading replaces it.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean

        ' Rows from CALREPEATHISTORY and CALREPEATAVERAGE fill the same Value fields, so whichever
        ' table is handled last wins.
        If (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ENVHUMI" Then

            ' A Nothing value skips the assignment and keeps the old Value. Example: ENVHUMI 45.3
            ' gives New Value(45.3, rounding flag), then ENVHUMIRESOL 1 sets that Value's
            ' Resolution to 1.
            If Not value Is Nothing Then envHumiValue = New Value(CType(value, Double), _IsRoundAwayFromZero)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ENVHUMIRESOL" Then

            ' CType to Integer converts the incoming number to an integer resolution; the reading
            ' itself is not touched.
            If Not value Is Nothing Then envHumiValue.Resolution = CType(value, Integer)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ENVPRESSURE" Then

            If Not value Is Nothing Then envPressureValue = New Value(CType(value, Double), _IsRoundAwayFromZero)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ENVPRESSURERESOL" Then

            If Not value Is Nothing Then envPressureValue.Resolution = CType(value, Integer)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ENVTEMP" Then

            If Not value Is Nothing Then envTempValue = New Value(CType(value, Double), _IsRoundAwayFromZero)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ENVTEMPRESOL" Then

            If Not value Is Nothing Then envTempValue.Resolution = CType(value, Integer)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ENVTEMPAFTER" Then

            ' The ENVTEMPAFTER pair feeds envTemp2Value, the Value shown in txtEnvTemp2, not
            ' envTempValue.
            If Not value Is Nothing Then envTemp2Value = New Value(CType(value, Double), _IsRoundAwayFromZero)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ENVTEMPAFTERRESOL" Then

            If Not value Is Nothing Then envTemp2Value.Resolution = CType(value, Integer)


        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "DEVTEMP" Then

            If Not value Is Nothing Then devTempValue = New Value(CType(value, Double), _IsRoundAwayFromZero)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "DEVTEMPRESOL" Then

            If Not value Is Nothing Then devTempValue.Resolution = CType(value, Integer)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ICALIBTEMP" Then

            If Not value Is Nothing Then iCalibTempValue = New Value(CType(value, Double), _IsRoundAwayFromZero)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "ICALIBTEMPRESOL" Then

            If Not value Is Nothing Then iCalibTempValue.Resolution = CType(value, Integer)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "OCALIBTEMP" Then

            If Not value Is Nothing Then oCalibTempValue = New Value(CType(value, Double), _IsRoundAwayFromZero)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "OCALIBTEMPRESOL" Then

            If Not value Is Nothing Then oCalibTempValue.Resolution = CType(value, Integer)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "RJTEMP" Then

            If Not value Is Nothing Then rjTempValue = New Value(CType(value, Double), _IsRoundAwayFromZero)

        ElseIf (sTable = "CALREPEATHISTORY" Or sTable = "CALREPEATAVERAGE") And sField = "RJTEMPRESOL" Then

            If Not value Is Nothing Then rjTempValue.Resolution = CType(value, Integer)

        End If

        ' True comes back for every table and field, including ones no branch matched, so unknown
        ' columns are reported as handled too.
        Return True
    End Function


    ''' <summary>
    ''' Serves only CALREPEATHISTORY; CALREPEATAVERAGE and unknown fields fall through to Nothing.
    ''' The text box, not the Value, decides whether anything is written: a box holding only spaces
    ''' trims to length 0 and yields an empty string, while a non-blank box yields the Value's
    ''' Reading or Resolution.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object

        If sTable = "CALREPEATHISTORY" And sField = "ENVHUMI" Then

            ' The CType cast requires txtEnvHumi to be a TextBox; any other control type raises an
            ' InvalidCastException here.
            If Trim(CType(txtEnvHumi, TextBox).Text).Length > 0 Then Return envHumiValue.Reading Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "ENVHUMIRESOL" Then

            If Trim(CType(txtEnvHumi, TextBox).Text).Length > 0 Then Return envHumiValue.Resolution Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "ENVPRESSURE" Then

            If Trim(CType(txtEnvPress, TextBox).Text).Length > 0 Then Return envPressureValue.Reading Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "ENVPRESSURERESOL" Then

            If Trim(CType(txtEnvPress, TextBox).Text).Length > 0 Then Return envPressureValue.Resolution Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "ENVTEMP" Then

            If Trim(CType(txtEnvTemp, TextBox).Text).Length > 0 Then Return envTempValue.Reading Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "ENVTEMPRESOL" Then

            If Trim(CType(txtEnvTemp, TextBox).Text).Length > 0 Then Return envTempValue.Resolution Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "ENVTEMPAFTER" Then

            ' Reads the ENVTEMPAFTER pair from envTemp2Value while checking txtEnvTemp2, matching
            ' the load side above.
            If Trim(CType(txtEnvTemp2, TextBox).Text).Length > 0 Then Return envTemp2Value.Reading Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "ENVTEMPAFTERRESOL" Then

            If Trim(CType(txtEnvTemp2, TextBox).Text).Length > 0 Then Return envTemp2Value.Resolution Else Return ""


        ElseIf sTable = "CALREPEATHISTORY" And sField = "DEVTEMP" Then

            If Trim(CType(txtDevTemp, TextBox).Text).Length > 0 Then Return devTempValue.Reading Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "DEVTEMPRESOL" Then

            If Trim(CType(txtDevTemp, TextBox).Text).Length > 0 Then Return devTempValue.Resolution Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "ICALIBTEMP" Then

            If Trim(CType(txtInCalTemp, TextBox).Text).Length > 0 Then Return iCalibTempValue.Reading Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "ICALIBTEMPRESOL" Then

            If Trim(CType(txtInCalTemp, TextBox).Text).Length > 0 Then Return iCalibTempValue.Resolution Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "OCALIBTEMP" Then

            If Trim(CType(txtOutCalTemp, TextBox).Text).Length > 0 Then Return oCalibTempValue.Reading Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "OCALIBTEMPRESOL" Then

            If Trim(CType(txtOutCalTemp, TextBox).Text).Length > 0 Then Return oCalibTempValue.Resolution Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "RJTEMP" Then

            If Trim(CType(txtRJTemp, TextBox).Text).Length > 0 Then Return rjTempValue.Reading Else Return ""

        ElseIf sTable = "CALREPEATHISTORY" And sField = "RJTEMPRESOL" Then

            If Trim(CType(txtRJTemp, TextBox).Text).Length > 0 Then Return rjTempValue.Resolution Else Return ""

        End If

        ' Nothing, unlike the empty string above, marks a column this override does not serve.
        Return Nothing

    End Function

    ''' <summary>
    ''' A reading and its RESOL column share one _AT flag, so the pair yields a single display
    ''' string. Example: ENVTEMP asked first sets envTempValue_AT and returns envTempValue.ToString;
    ''' ENVTEMPRESOL asked next finds the flag set and returns an empty string. The order can also
    ''' run the other way, with the RESOL column returning the text.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String

        If sTable = "CALREPEATHISTORY" And (sField = "ENVHUMI" Or sField = "ENVHUMIRESOL") Then

            If Not envHumiValue_AT Then
                ' The flag is set before the text box is checked, so a blank box still uses up the
                ' pair's one string.
                envHumiValue_AT = True

                If Trim(CType(txtEnvHumi, TextBox).Text).Length > 0 Then
                    Return Me.envHumiValue.ToString
                Else
                    Return ""
                End If
            Else
                ' After the flag is set, every later call for this pair returns an empty string
                ' until the flag is cleared.
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "ENVPRESSURE" Or sField = "ENVPRESSURERESOL") Then

            If Not envPressureValue_AT Then
                envPressureValue_AT = True

                If Trim(CType(txtEnvPress, TextBox).Text).Length > 0 Then
                    Return Me.envPressureValue.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "ENVTEMP" Or sField = "ENVTEMPRESOL") Then

            If Not envTempValue_AT Then
                envTempValue_AT = True

                If Trim(CType(txtEnvTemp, TextBox).Text).Length > 0 Then
                    Return Me.envTempValue.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "ENVTEMPAFTER" Or sField = "ENVTEMPAFTERRESOL") Then

            If Not envTemp2Value_AT Then
                envTemp2Value_AT = True

                If Trim(CType(txtEnvTemp2, TextBox).Text).Length > 0 Then
                    Return Me.envTemp2Value.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "DEVTEMP" Or sField = "DEVTEMPRESOL") Then

            If Not devTempValue_AT Then
                devTempValue_AT = True

                If Trim(CType(txtDevTemp, TextBox).Text).Length > 0 Then
                    Return Me.devTempValue.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "ICALIBTEMP" Or sField = "ICALIBTEMPRESOL") Then

            If Not iCalibTempValue_AT Then
                iCalibTempValue_AT = True

                If Trim(CType(txtInCalTemp, TextBox).Text).Length > 0 Then
                    Return Me.iCalibTempValue.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "OCALIBTEMP" Or sField = "OCALIBTEMPRESOL") Then

            If Not oCalibTempValue_AT Then
                oCalibTempValue_AT = True

                If Trim(CType(txtOutCalTemp, TextBox).Text).Length > 0 Then
                    Return Me.oCalibTempValue.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "RJTEMP" Or sField = "RJTEMPRESOL") Then

            If Not rjTempValue_AT Then
                rjTempValue_AT = True

                If Trim(CType(txtRJTemp, TextBox).Text).Length > 0 Then
                    Return Me.rjTempValue.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        End If

        ' Fields outside the eight pairs, and every other table, get the base class result.
        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)

    End Function

    ''' <summary>
    ''' Mirrors the friendly-value override for the old_ Values with their own old_ _AT flags, but
    ''' validity is IsIllegalValue on the stored old Value rather than a text box. The val argument
    ''' is not read in the branches and only goes on to the base call.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String

        If sTable = "CALREPEATHISTORY" And (sField = "ENVHUMI" Or sField = "ENVHUMIRESOL") Then

            If Not old_envHumiValue_AT Then
                ' Set before the validity test, so an illegal old value also spends the pair's one
                ' string.
                old_envHumiValue_AT = True

                ' An old Value flagged illegal shows as an empty string instead of its ToString
                ' text.
                If Not Me.old_envHumiValue.IsIllegalValue Then
                    Return Me.old_envHumiValue.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "ENVPRESSURE" Or sField = "ENVPRESSURERESOL") Then

            If Not old_envPressureValue_AT Then
                old_envPressureValue_AT = True

                If Not Me.old_envPressureValue.IsIllegalValue Then
                    Return Me.old_envPressureValue.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "ENVTEMP" Or sField = "ENVTEMPRESOL") Then

            If Not old_envTempValue_AT Then
                old_envTempValue_AT = True

                If Not Me.old_envTempValue.IsIllegalValue Then
                    Return Me.old_envTempValue.ToString
                Else
                    Return ""
                End If

            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "ENVTEMPAFTER" Or sField = "ENVTEMPAFTERRESOL") Then

            If Not old_envTemp2Value_AT Then
                old_envTemp2Value_AT = True

                If Not Me.old_envTemp2Value.IsIllegalValue Then
                    Return Me.old_envTemp2Value.ToString
                Else
                    Return ""
                End If

            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "DEVTEMP" Or sField = "DEVTEMPRESOL") Then

            If Not old_devTempValue_AT Then
                old_devTempValue_AT = True

                If Not Me.old_devTempValue.IsIllegalValue Then
                    Return Me.old_devTempValue.ToString
                Else
                    Return ""
                End If

            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "ICALIBTEMP" Or sField = "ICALIBTEMPRESOL") Then

            If Not old_iCalibTempValue_AT Then
                old_iCalibTempValue_AT = True

                If Not Me.old_iCalibTempValue.IsIllegalValue Then
                    Return Me.old_iCalibTempValue.ToString
                Else
                    Return ""
                End If

            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "OCALIBTEMP" Or sField = "OCALIBTEMPRESOL") Then

            If Not old_oCalibTempValue_AT Then
                old_oCalibTempValue_AT = True

                If Not Me.old_oCalibTempValue.IsIllegalValue Then
                    Return Me.old_oCalibTempValue.ToString
                Else
                    Return ""
                End If

            Else
                Return ""
            End If

        ElseIf sTable = "CALREPEATHISTORY" And (sField = "RJTEMP" Or sField = "RJTEMPRESOL") Then

            If Not old_rjTempValue_AT Then
                old_rjTempValue_AT = True

                If Not Me.old_rjTempValue.IsIllegalValue Then
                    Return Me.old_rjTempValue.ToString
                Else
                    Return ""
                End If

            Else
                Return ""
            End If

        End If

        ' Any field without an old_ Value here is resolved by the base class, which also receives
        ' val.
        Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)

    End Function

#End Region


End Class

End Namespace
