' Runs the edit cycle of the calibration procedure form: BeginEdit, CancelEdit and EndEdit each
' pass the call to the base view and to every child point-list view while window redraw is
' suspended and the scroll position is preserved. BeginEdit snapshots the linearity, eccentricity,
' minimum weight and repeatability point lists (plus the checklist when present) in
' CalProcedureData1, EndEdit compares those snapshots with the grids and saves, and CancelEdit
' throws them away. EndEdit validates input and asks the user for confirmation, verifies
' electronic signatures, and only then reserves the database and commits. After the commit it
' saves changed point lists, signatures, recommended calibrators and document links. The _wizarded
' flag switches off the signature, locking and layout steps, and every EndEdit clears it.
Option Explicit On

Imports System.Windows.Forms
Imports NorleRen
Imports BrideLia.DataAware
Imports JalriZo
Imports ValleRo
Imports ValleRo.RenleRo
Imports RenmeNia
Imports FenlaTec
Imports ValtaRa
Imports TalbedexLang
Imports SelsaRel
Imports PriroVio

Namespace DataForm
Partial Public Class CalProcedure
    Inherits DtViewWithFilterBase
    Implements IDeletable, IDescriptible, IWizardCtrl

    ''' <summary>
    ''' Starts editing. The order matters: the child views enter edit mode before the snapshots are
    ''' taken, and those snapshots must exist before EndEdit or CancelEdit runs.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        ' Saved now and written back in Finally, because the layout work below can move the scroll
        ' bar.
        Dim scrollPos As Integer = VerticalScroll.Value
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                ' WM_SETREDRAW with a zero wParam stops painting. The Finally block sends -1
                ' (nonzero) to turn it back on, so all the layout changes show up in one repaint.
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
            Catch
                'Do nothing, the user will see a short jump of the window if fail
            End Try
            ' The base view goes first, then the work-order view and the four point-list views, so
            ' that every bound control is editable before the snapshots read it.
            MyBase.BeginEdit()
            Me.CalProcWOView.BeginEdit()
            Me.CalPoints1.BeginEdit()
            Me.CalPointsEccentricity.BeginEdit()
            Me.CalPointsMinimumWeight.BeginEdit()
            Me.CalPointsRepeatability.BeginEdit()
            ' Each list type is snapshotted with its own fixed flag and point-count text.
            ' EndEdit compares these snapshots with the grids and logs before and after values,
            ' and CancelEdit discards them.
            CalProcedureData1.GetOldCalPointList(CType(Me.CalPoints1.chkFixed, System.Windows.Forms.CheckBox).Checked, ValtaRa.Constants.RepeatTypes.Linearity)
            ' Stores the combo text for the number of points as the "before" value. EndEdit stores
            ' the matching "after" value from the same combo.
            CalProcedureData1.SetCalPointListBeforeValue(CType(CalPoints1.cboPoints, System.Windows.Forms.ComboBox).Text)
            CalProcedureData1.GetOldCalPointList(CType(Me.CalPointsEccentricity.chkFixed, System.Windows.Forms.CheckBox).Checked, ValtaRa.Constants.RepeatTypes.ECCENTRICITY)
            CalProcedureData1.SetCalPointListBeforeValueEcc(CType(CalPointsEccentricity.cboPoints, System.Windows.Forms.ComboBox).Text)
            CalProcedureData1.GetOldCalPointList(CType(Me.CalPointsMinimumWeight.chkFixed, System.Windows.Forms.CheckBox).Checked, ValtaRa.Constants.RepeatTypes.MinimumWeight)
            CalProcedureData1.SetCalPointListBeforeValueMin(CType(CalPointsMinimumWeight.cboPoints, System.Windows.Forms.ComboBox).Text)
            CalProcedureData1.GetOldCalPointList(CType(Me.CalPointsRepeatability.chkFixed, System.Windows.Forms.CheckBox).Checked, ValtaRa.Constants.RepeatTypes.REPEATABILITY)
            CalProcedureData1.SetCalPointListBeforeValueRep(CType(CalPointsRepeatability.cboPoints, System.Windows.Forms.ComboBox).Text)
            ' Stores the caption text of each point-list view next to its snapshot.
            CalProcedureData1.SetCalPointListName(CalPoints1.Text)
            CalProcedureData1.SetCalPointListNameEcc(CalPointsEccentricity.Text)
            CalProcedureData1.SetCalPointListNameMin(CalPointsMinimumWeight.Text)
            CalProcedureData1.SetCalPointListNameRep(CalPointsRepeatability.Text)
            ' Only a scale procedure whose selected accuracy class is CUSTOM gets its layout
            ' rebuilt. If nothing is selected, the check stops before the cast.
            If CalProcedureData1.IsScale AndAlso Not cboAccuracyClass.SelectedItem Is Nothing AndAlso CType(cboAccuracyClass.SelectedItem, ListObj).Code = ValtaRa.Constants.AccuracyClasses.CUSTOM Then
                ' In wizard mode the field visibility is left alone and only the layout is
                ' recreated.
                If Not _wizarded Then ScaleFieldVisibility(True, False)
                ReCreateProcedureLayout(False)
            End If

            ' A checklist procedure also needs a snapshot of its checklist, taken before
            ' CheckListView enters edit mode.
            If CalProcedureData1.IsCheckList Then
                CalProcedureData1.GetOldCheckList()
                CheckListView.BeginEdit()
            End If
        Finally
            ' Runs even when a step above throws, so the view never stays scrolled elsewhere or
            ' with painting turned off.
            VerticalScroll.Value = scrollPos
            VerticalScroll.Value = scrollPos
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(-1), IntPtr.Zero)
            Catch
                'Do nothing, the user will see a short jump of the window if fail
            End Try
            ' Needed because painting was suspended while the controls changed.
            Refresh()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. It uses the same redraw suspension and scroll restoration
    ''' as BeginEdit.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        Dim scrollPos As Integer = VerticalScroll.Value
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
            Catch
                'Do nothing, the user will see a short jump of the window if fail
            End Try
            ' The base view is cancelled first, then the child views, so bound values revert
            ' before the snapshots are cleared.
            MyBase.CancelEdit()
            Me.CalPoints1.CancelEdit()
            CalProcWOView.CancelEdit()
            Me.CalPointsEccentricity.CancelEdit()
            Me.CalPointsMinimumWeight.CancelEdit()
            Me.CalPointsRepeatability.CancelEdit()
            ' Discards the snapshots taken in BeginEdit, so the next edit starts from fresh
            ' copies.
            CalProcedureData1.ResetOldCalPointsList(ValtaRa.Constants.RepeatTypes.ECCENTRICITY)
            ' All four repeat types are reset whatever kind of procedure this is, which matches
            ' BeginEdit snapshotting all four unconditionally.
            CalProcedureData1.ResetOldCalPointsList(ValtaRa.Constants.RepeatTypes.Linearity)
            CalProcedureData1.ResetOldCalPointsList(ValtaRa.Constants.RepeatTypes.MinimumWeight)
            CalProcedureData1.ResetOldCalPointsList(ValtaRa.Constants.RepeatTypes.REPEATABILITY)
            ' CheckListView entered edit mode only for checklist procedures, so it is cancelled
            ' only for them.
            If CalProcedureData1.IsCheckList Then CheckListView.CancelEdit()
        Finally
            VerticalScroll.Value = scrollPos
            VerticalScroll.Value = scrollPos
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(-1), IntPtr.Zero)
            Catch
                'Do nothing, the user will see a short jump of the window if fail
            End Try
            Refresh()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Saves the edit. First come checks that can stop the save with a handled
    ''' BxInvalidDataException, before anything is written. Next it prepares calibrator and
    ''' point-list change data and verifies signatures. Then, holding the SP database reservation,
    ''' it commits the views and saves points, signatures, calibrators and documents.
    ''' </summary>
    Public Overrides Sub EndEdit()
        Dim scrollPos As Integer = VerticalScroll.Value
        'Check for empty values
        If Not Me.IsComplete() Then
            ' Empty texts together with MessageHandled = True make up the pattern every stop in
            ' this validation section uses.
            Dim ex As New BxInvalidDataException("", "", "")
            ex.MessageHandled = True
            Throw ex
        End If
        ' The USP 41 checks run only for scale procedures with the USP 41 repeatability box
        ' ticked.
        If CalProcedureData1.IsScale AndAlso chkUsp41Repeatability.Checked Then
            If Not (CalPointsRepeatability.ValidateUSP41TestPoints()) Then
                Dim response As DialogResult

                Dim BxCaption As String = LangMan.GetuniversalText("Usp41ValidiationFail_caption", "USP 41 note")
                Dim BxMessage As String = LangMan.GetDialogText("USP41ValidationFail_message", "You have USP 41 selected. This means that the repeatability test must contain at least 10 test points with same value between 5 % and 100 % of balance capacity.")
                ' The dialog has only an OK button, so once it is shown the save stops after the
                ' user acknowledges it.
                response = MessageBox.Show(BxMessage, BxCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If response = Windows.Forms.DialogResult.OK Then
                    Dim ex As New BxInvalidDataException("", "", "")
                    ex.MessageHandled = True
                    Throw ex
                End If
            End If
            ' Both fields are compared as trimmed text: the k-value must be exactly "2" and the
            ' error limit "0.0010" or "0,0010" (either decimal separator). For example, "2.0" or
            ' "0.001" does not match and triggers the prompt.
            If Not (txtMinimumWeightKValue.Text.Trim() = "2") Or Not (txtMinimumWeightErrorLimit.Text.Trim() = "0.0010" Or txtMinimumWeightErrorLimit.Text.Trim() = "0,0010") Then
                Dim response As DialogResult

                Dim BxCaption As String = LangMan.GetuniversalText("Usp41ValidiationFail_caption", "USP 41 note")
                Dim BxMessage As String = LangMan.GetDialogText("Usp41StandardValidiationFail_message", "The repeatability limit and k-value does not follow the USP41 standard. Do you want to save anyway?")
                response = MessageBox.Show(BxMessage, BxCaption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                ' Any answer other than Yes, including Cancel, stops the save.
                If response <> Windows.Forms.DialogResult.Yes Then
                    Dim ex As New BxInvalidDataException("", "", "")
                    ex.MessageHandled = True
                    Throw ex
                End If
            End If
        End If
        ' Both sides are converted to days before comparing. For example, if the options'
        ' due-within setting converts to 30 days and the entered interval converts to 14, then 30
        ' > 14 and the warning appears. Empty, non-numeric or unit-less input skips the check.
        If txtInterval.Text.Trim.Length > 0 AndAlso IsNumeric(txtInterval.Text) AndAlso Not cboInterval.SelectedItem Is Nothing AndAlso Talbedex.Session.AppSettings.ConvertToDays(Talbedex.Session.AppSettings.DueForCalibration.Interval, Talbedex.Session.AppSettings.DueForCalibration.IntervalUnit) > Talbedex.Session.AppSettings.ConvertToDays(CType(txtInterval.Text, Integer), CType(cboInterval.SelectedItem, ListObj).DbCode) Then
            Dim response As DialogResult
            Dim BxCaption As String = LangMan.GetuniversalText("DueWithinViolation_caption", "Due within period violation")
            Dim BxMessage As String = LangMan.GetDialogText("DueWithinViolation_message", "Calibration Interval is shorter than Due within period defined in Options. This is not recommended, because it can generate wrong due date if calibrations are not saved in chronological order. Do you want to continue saving?")
            response = MessageBox.Show(BxMessage, BxCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            ' Only an explicit No stops the save; Yes continues.
            If response = Windows.Forms.DialogResult.No Then
                Dim ex As New BxInvalidDataException("", "", "")
                ex.MessageHandled = True
                Throw ex
            End If
        End If

        ' Read before MyBase.EndEdit runs, so the add/update choice reflects the state when
        ' saving began.
        Dim isUpdate As Boolean = Not BxAddNewFlag

        ' These strings are compared after the commit; the recommended calibrators are saved only
        ' when they differ.
        Dim before As String = ""
        Dim after As String = ""
        ' A new or wizard procedure has no stored calibrators, so "before" stays empty.
        If Not _wizarded AndAlso Not Me.CalProcedureData1.CalProcedureObj Is Nothing Then
            before = CalProcedureData1.GetRecommendedCalibrators(CalProcedureData1.CalProcedureObj.DbCode)
        End If
        ' The selection form is built from the text box contents to turn that text into code lists
        ' and an "after" string. It is disposed right after those values are read.
        frmRecommendedCalibratorsSelect = New AppComp.frmRecommendedCalibratorsSelect(_ilsObjects, txtRecommendedCalibrators.Text, False, CalProcedureData1.IsScale)
        Dim calCodeObjs As ArrayList = frmRecommendedCalibratorsSelect.CalibratorCodeList()
        Dim calModelCodeObjs As ArrayList = frmRecommendedCalibratorsSelect.CalibratorModelCodeList()
        after = frmRecommendedCalibratorsSelect.CalibratorList()
        frmRecommendedCalibratorsSelect.Dispose()

        ' After-values pair with the before-values stored in BeginEdit for the point-list change
        ' log.
        CalProcedureData1.SetCalPointListAfterValue(CType(CalPoints1.cboPoints, System.Windows.Forms.ComboBox).Text)
        CalProcedureData1.SetCalPointListAfterValueMin(CType(CalPointsMinimumWeight.cboPoints, System.Windows.Forms.ComboBox).Text)
        CalProcedureData1.SetCalPointListAfterValueEcc(CType(CalPointsEccentricity.cboPoints, System.Windows.Forms.ComboBox).Text)
        CalProcedureData1.SetCalPointListAfterValueRep(CType(CalPointsRepeatability.cboPoints, System.Windows.Forms.ComboBox).Text)

        '#### Begin signature extension ####
        Dim sigTarget As BxConst.QSignatureTargets = CType(-1, BxConst.QSignatureTargets)
        ' Both targets start at -1, which the code below treats as "no signature target". The
        ' owner lookups may replace sigTarget.
        Dim sigTarget2 As BxConst.QSignatureTargets = CType(-1, BxConst.QSignatureTargets)
        Dim codePOS As Integer
        ' The owner comes from the saved procedure when one exists, otherwise from the owning
        ' function code. In wizard mode neither lookup runs, so sigTarget stays -1.
        If Not _wizarded AndAlso Not CalProcedureData1.CalProcedureObj Is Nothing Then
            codePOS = CalProcedureData1.OwnerTypeAndCode(CalProcedureData1.CalProcedureObj.DbCode, sigTarget)
        ElseIf Not _wizarded AndAlso Not Me.OwnerFuncCode(True) Is Nothing Then
            codePOS = Talbedex.Session.FunctionOwnerTypeAndCode(CType(Me.OwnerFuncCode(True), Integer), sigTarget)
        End If
        ' The second target is the opposite of the first: POSCODE pairs with DEVCODE and DEVCODE
        ' with POSCODE.
        If sigTarget = BxConst.QSignatureTargets.POSCODE Then
            sigTarget2 = BxConst.QSignatureTargets.DEVCODE
        ElseIf sigTarget = BxConst.QSignatureTargets.DEVCODE Then
            sigTarget2 = BxConst.QSignatureTargets.POSCODE
        End If

        'This is done to make sure the correct fields are displayed or not
        If Me.CalPoints1.RefSide = -1 Then
            ' The unbound SCALABILITYCODE value is chosen by whether CalPoints1.RefSide is -1,
            ' before the base commit reads the bound data.
            Me.BxSetUnboundData("CALPROCEDURE", "SCALABILITYCODE", -1)
        Else
            Me.BxSetUnboundData("CALPROCEDURE", "SCALABILITYCODE", -2)
        End If
        ' Both cached error values are reset to NaN before the save.
        _baseErrorValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
        _relativeErrorValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

        Dim Sig As ValleRo.RenleRo.Signature : Dim Sig2 As ValleRo.RenleRo.Signature : Dim codeDEV As Integer

        Sig = Nothing
        Sig2 = Nothing
        ' Signatures are verified before the database reservation and before any commit, so a
        ' refused signature leaves nothing saved.
        If Not BxElectronicSignatureClientEmbedder Is Nothing AndAlso sigTarget <> -1 Then
            'A valid sigtarget exists
            Try
                Sig = BxElectronicSignatureClientEmbedder.VerifySignature(ValleRo.BxConst.ApproveTypes.Write, sigTarget, Talbedex.Session.SignatureTarget(sigTarget, codePOS, 0))

                '##############################################################
                'Get second signature
                If Not Me.OwnerFuncCode(True) Is Nothing Then
                    ' The linked code is looked up in the opposite direction: a position function
                    ' gives its device, a device function gives its position.
                    If sigTarget = 0 Then
                        codeDEV = Talbedex.Session.GetLinkedDevCodeFromPosFuncCode(CType(Me.OwnerFuncCode(True), Integer))
                    ElseIf sigTarget = 1 Then
                        codeDEV = Talbedex.Session.GetLinkedPosCodeFromDevFuncCode(CType(Me.OwnerFuncCode(True), Integer))
                    End If
                    ' A nonzero codeDEV counts as True here, so a second signature is requested
                    ' only when a linked code was found.
                    If codeDEV Then Sig2 = BxElectronicSignatureClientEmbedder.VerifySignature(ValleRo.BxConst.ApproveTypes.Write, sigTarget2, Talbedex.Session.SignatureTarget(sigTarget2, codeDEV, 0))
                End If
            Catch ex As BxSignatureException
                ' Cancelling first discards the pending edit and its snapshots before the
                ' signature error reaches the caller.
                CancelEdit()
                Throw ex
            End Try
        End If

        '#### End signature extension ####

        If Not _wizarded Then Talbedex.Session.ReserveDataBase(BrideLia.Session.dblocks.SP)

        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
            Catch
                'Do nothing, the user will see a short jump of the window if fail
            End Try

            ' Captured before MyBase.EndEdit so that every save below uses the add/update state
            ' from before the base commit.
            Dim addNewFlag As Boolean = BxAddNewFlag
            ' The base record is committed first, so the point, checklist and document saves that
            ' follow refer to a stored procedure.
            MyBase.EndEdit()
            Me.CalPoints1.EndEdit()
            Me.CalProcWOView.EndEdit()
            Me.CalPointsEccentricity.EndEdit()
            Me.CalPointsMinimumWeight.EndEdit()
            Me.CalPointsRepeatability.EndEdit()

            ' A checklist procedure saves checklist groups instead of linearity points. The scale
            ' lists below are handled separately.
            If CalProcedureData1.IsCheckList Then
                CheckListView.EndEdit()
                CalProcedureData1.SaveCheckListData(CheckListView.CheckListGroups, addNewFlag)
            Else
                'Save CalibrationPoints
                Try
                    Me.CalPoints1.GridControl1.ToString()
                    ' With fixed points, the grid is compared with and saved as it stands.
                    ' Otherwise the grid is converted with ConvertPointGrid(..., True, False)
                    ' before comparing, so an unchanged list causes no write.
                    If CType(CalPoints1.chkFixed, System.Windows.Forms.CheckBox).Checked Then
                        If CalProcedureData1.GetCalnPointsList(True, ValtaRa.Constants.RepeatTypes.Linearity).Equals(Me.CalPoints1.ReadCalPointGrid) = False Then
                            CalProcedureData1.SaveCalPointData(CalPoints1.ReadCalPointGrid(), addNewFlag, ValtaRa.Constants.RepeatTypes.Linearity, Nothing, Nothing)
                        End If
                    Else
                        If CalProcedureData1.GetCalnPointsList(False, ValtaRa.Constants.RepeatTypes.Linearity).Equals(CalPoints1.ConvertPointGrid(CalPoints1.ReadCalPointGrid(), True, False)) = False Then
                            ' Besides the converted grid, the save gets the raw grid and the
                            ' stored list converted back with (False, False).
                            CalProcedureData1.SaveCalPointData(CalPoints1.ConvertPointGrid(CalPoints1.ReadCalPointGrid, True, False), addNewFlag, ValtaRa.Constants.RepeatTypes.Linearity, CalPoints1.ReadCalPointGrid(), CalPoints1.ConvertPointGrid(CalProcedureData1.GetCalnPointsList(False, ValtaRa.Constants.RepeatTypes.Linearity), False, False))
                        End If
                    End If
                Catch exc As BxConcurrencyException
                    ' A concurrency error is rethrown without re-entering edit mode. The outer
                    ' handler still wraps it.
                    Throw exc
                Catch ex As Exception
                    ' Any other failure puts the form back into edit mode, focuses the point-count
                    ' combo and reports illegal calibration points.
                    BeginEdit()
                    Me.CalPoints1.cboPoints.Focus()
                    Throw New BxInvalidDataException("CALPROCEDURE", "", TalbedexLang.LangMan.GetDialogText("Illegal_calibration_points", "Illegal calibration points."))
                Finally
                    ' The snapshot is cleared whether the save succeeded or failed, so the next
                    ' BeginEdit takes a fresh one.
                    CalProcedureData1.ResetOldCalPointsList(ValtaRa.Constants.RepeatTypes.Linearity)
                End Try
            End If

            ' Repeatability, minimum weight and eccentricity points are saved only for scale
            ' procedures, each with the same compare, save and reset pattern as linearity.
            If CalProcedureData1.IsScale Then

                'Save Repeatability CalibrationPoints
                Try
                    Me.CalPointsRepeatability.GridControl1.ToString()
                    If CType(CalPoints1.chkFixed, System.Windows.Forms.CheckBox).Checked Then
                        If CalProcedureData1.GetCalnPointsList(True, ValtaRa.Constants.RepeatTypes.REPEATABILITY).Equals(Me.CalPointsRepeatability.ReadCalPointGrid) = False Then
                            CalProcedureData1.SaveCalPointData(CalPointsRepeatability.ReadCalPointGrid(), addNewFlag, ValtaRa.Constants.RepeatTypes.REPEATABILITY, Nothing, Nothing)
                        End If
                    Else
                        If CalProcedureData1.GetCalnPointsList(False, ValtaRa.Constants.RepeatTypes.REPEATABILITY).Equals(CalPointsRepeatability.ConvertPointGrid(CalPointsRepeatability.ReadCalPointGrid(), True, False)) = False Then
                            CalProcedureData1.SaveCalPointData(CalPointsRepeatability.ConvertPointGrid(CalPointsRepeatability.ReadCalPointGrid(), True, False), addNewFlag, ValtaRa.Constants.RepeatTypes.REPEATABILITY, CalPointsRepeatability.ReadCalPointGrid(), CalPointsRepeatability.ConvertPointGrid(CalProcedureData1.GetCalnPointsList(False, ValtaRa.Constants.RepeatTypes.REPEATABILITY), False, False))
                        End If
                    End If

                Catch exc As BxConcurrencyException
                    Throw exc
                Catch ex As Exception
                    BeginEdit()
                    Me.CalPointsRepeatability.cboPoints.Focus()
                    Throw New BxInvalidDataException("CALPROCEDURE", "", TalbedexLang.LangMan.GetDialogText("Illegal_calibration_points", "Illegal calibration points."))
                Finally
                    CalProcedureData1.ResetOldCalPointsList(ValtaRa.Constants.RepeatTypes.REPEATABILITY)
                End Try

                'Save MinimumWeightPoints
                Try
                    Me.CalPointsMinimumWeight.GridControl1.ToString()
                    If CType(CalPoints1.chkFixed, System.Windows.Forms.CheckBox).Checked Then

                        If CalProcedureData1.GetCalnPointsList(True, ValtaRa.Constants.RepeatTypes.MinimumWeight).Equals(Me.CalPointsMinimumWeight.ReadCalPointGrid) = False Then
                            CalProcedureData1.SaveCalPointData(CalPointsMinimumWeight.ReadCalPointGrid(), addNewFlag, ValtaRa.Constants.RepeatTypes.MinimumWeight, Nothing, Nothing)
                        End If
                    Else
                        If CalProcedureData1.GetCalnPointsList(False, ValtaRa.Constants.RepeatTypes.MinimumWeight).Equals(CalPointsMinimumWeight.ConvertPointGrid(CalPointsMinimumWeight.ReadCalPointGrid(), True, False)) = False Then
                            CalProcedureData1.SaveCalPointData(CalPointsMinimumWeight.ConvertPointGrid(CalPointsMinimumWeight.ReadCalPointGrid(), True, False), addNewFlag, ValtaRa.Constants.RepeatTypes.MinimumWeight, CalPointsMinimumWeight.ReadCalPointGrid(), CalPointsMinimumWeight.ConvertPointGrid(CalProcedureData1.GetCalnPointsList(False, ValtaRa.Constants.RepeatTypes.MinimumWeight), False, False))
                        End If
                    End If

                Catch exc As BxConcurrencyException
                    Throw exc
                Catch ex As Exception
                    BeginEdit()
                    Me.CalPointsMinimumWeight.cboPoints.Focus()
                    Throw New BxInvalidDataException("CALPROCEDURE", "", TalbedexLang.LangMan.GetDialogText("Illegal_calibration_points", "Illegal calibration points."))
                Finally
                    CalProcedureData1.ResetOldCalPointsList(ValtaRa.Constants.RepeatTypes.MinimumWeight)
                End Try

                'Save Eccentricity CalibrationPoints
                Try
                    Me.CalPointsEccentricity.GridControl1.ToString()
                    If CType(CalPoints1.chkFixed, System.Windows.Forms.CheckBox).Checked Then

                        If CalProcedureData1.GetCalnPointsList(True, ValtaRa.Constants.RepeatTypes.ECCENTRICITY).Equals(Me.CalPointsEccentricity.ReadCalPointGrid) = False Then
                            CalProcedureData1.SaveCalPointData(CalPointsEccentricity.ReadCalPointGrid(), addNewFlag, ValtaRa.Constants.RepeatTypes.ECCENTRICITY, Nothing, Nothing)
                        End If
                    Else
                        If CalProcedureData1.GetCalnPointsList(False, ValtaRa.Constants.RepeatTypes.ECCENTRICITY).Equals(CalPointsEccentricity.ConvertPointGrid(CalPointsEccentricity.ReadCalPointGrid(), True, False)) = False Then

                            CalProcedureData1.SaveCalPointData(CalPointsEccentricity.ConvertPointGrid(CalPointsEccentricity.ReadCalPointGrid(), True, False), addNewFlag, ValtaRa.Constants.RepeatTypes.ECCENTRICITY, CalPointsEccentricity.ReadCalPointGrid(), CalPointsEccentricity.ConvertPointGrid(CalProcedureData1.GetCalnPointsList(False, ValtaRa.Constants.RepeatTypes.ECCENTRICITY), False, False))

                        End If
                    End If
                Catch exc As BxConcurrencyException
                    Throw exc
                Catch ex As Exception
                    BeginEdit()
                    Me.CalPointsEccentricity.cboPoints.Focus()
                    Throw New BxInvalidDataException("CALPROCEDURE", "", TalbedexLang.LangMan.GetDialogText("Illegal_calibration_points", "Illegal calibration points."))
                Finally
                    CalProcedureData1.ResetOldCalPointsList(ValtaRa.Constants.RepeatTypes.ECCENTRICITY)
                End Try

            End If

            'Save signatures
            Try
                ' Signatures are stored only after all the data saves above have succeeded, using
                ' the Sig and Sig2 values verified earlier.
                If Not BxElectronicSignatureClientEmbedder Is Nothing AndAlso sigTarget <> -1 Then
                    Dim Obj As ValleRo.RenleRo.Base = Nothing, Obj2 As ValleRo.RenleRo.Base = Nothing

                    ' A target of 0 ties the first signature to a Pos and the second to a Dev; a
                    ' target of 1 does the reverse.
                    If sigTarget = 0 Then
                        Obj = New ValleRo.RenleRo.Pos("", codePOS)
                        If codeDEV Then Obj2 = New ValleRo.RenleRo.Dev("", codeDEV)
                    ElseIf sigTarget = 1 Then
                        Obj = New ValleRo.RenleRo.Dev("", codePOS)
                        If codeDEV Then Obj2 = New ValleRo.RenleRo.Pos("", codeDEV)
                    End If
                    ' A signature is written only when both it and its owner object exist.
                    If Not Sig Is Nothing AndAlso Not Obj Is Nothing Then
                        BxElectronicSignatureClientEmbedder.SaveSignatureData(Sig, Obj, Nothing)
                    End If
                    If Not Sig2 Is Nothing AndAlso Not Obj2 Is Nothing Then
                        BxElectronicSignatureClientEmbedder.SaveSignatureData(Sig2, Obj2, Nothing)
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try

            ' The stored "before" and the parsed "after" calibrator strings are compared; an
            ' unchanged selection is not written.
            If Not before.Equals(after) Then CalProcedureData1.SaveRecommendedCalibrators(calCodeObjs, calModelCodeObjs, isUpdate, lblRecommendedCalibrators.Text, before, after)

            ' The document view is pointed at the procedure's code whenever a procedure object
            ' exists.
            If Not Me.CalProcedureData1.CalProcedureObj Is Nothing Then
                Me.DocumentLinkView.parentCode = Me.CalProcedureData1.CalProcedureObj.DbCode
            End If

            'We need to set the parentTypeCode
            Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.CALPROCEDURE

            'This code is there to make sure that documents are added to the list if add new
            If Me._wizarded Then
                ' In wizard mode the links stored in the table for the new procedure code are
                ' loaded into the list, so documents attached during the wizard appear.
                Me.DocumentLinkView.parentCode = Me.CalProcedureData1.CalProcedureObj.DbCode

                Me.DocumentLinkView.DocumentLinkList.AddDocumentList(Me.DocumentLinkView.GetAllDocumentLinkListWithStoredFileFromTable(Me.CalProcedureData1.CalProcedureObj.DbCode))
            Else
                'Save documentlinklist
                If Me.DocumentLinkView.DocumentDataChanged Then
                    ' Outside the wizard, documents are saved only when DocumentDataChanged is
                    ' set. The delete, update and add lists are passed together with before/after
                    ' lists for the change record.
                    Me.DocumentLinkView.DocumentLinkList.SaveDocumentList(Me.DocumentLinkView.GetDeleteDocumentLinkList(), Me.DocumentLinkView.GetUpdateDocumentLinkList(), Me.DocumentLinkView.GetAddDocumentLinkList(), Me.DocumentLinkView.GetFriendlyName(), Me.CalProcedureData1.GetObjectKeyFieldValue(), Me.DocumentLinkView.GetBeforeDocumentList(), Me.DocumentLinkView.GetAfterDocumentList())

                    ''When the CalibrationProcedure has been deleted in the CalibrationPlan we need to remove the document link to the procedure
                    Dim linkedProcCode As Object = Me.CalProcedureData1.GetLinkedProcCode()
                    ' When a linked procedure code exists, its links are all deleted and then
                    ' copied again from this procedure.
                    If Not linkedProcCode Is Nothing Then
                        Me.DocumentLinkView.DocumentLinkList.DeleteAllDocumentsForParent(CInt(linkedProcCode), ValtaRa.Constants.ParentTypes.CALPROCEDURE)
                        Me.DocumentLinkView.DocumentLinkList.CopyAllDocumentLinks(CInt(linkedProcCode))
                    End If

                    'Added in order to view datetime correct
                    Me.DocumentLinkView.BxUpdateFromSource()
                End If
            End If

            ' The reservation taken before the commit is released on success here, and on failure
            ' in the Catch below.
            If Not _wizarded Then Talbedex.Session.ReleaseDataBase(BrideLia.Session.dblocks.SP)

            ' Only an edit is reloaded from the source; a newly added record is not.
            If Not addNewFlag Then
                'Edit
                Me.BxUpdateFromSource()
            End If
        Catch exc As Exception
            ' Every failure after the reservation releases it and is rethrown as a
            ' BxInvalidDataException carrying the original message.
            If Not _wizarded Then Talbedex.Session.ReleaseDataBase(BrideLia.Session.dblocks.SP)
            Throw New BxInvalidDataException("", "", exc.Message)
        Finally
            ' Each EndEdit ends wizard mode, whether it succeeds or fails.
            _wizarded = False
            VerticalScroll.Value = scrollPos
            VerticalScroll.Value = scrollPos
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(-1), IntPtr.Zero)
            Catch
                'Do nothing, the user will see a short jump of the window if fail
            End Try
            Me.Refresh()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clears the base bindings, then the CalPoints1 view.
    ''' </summary>
    Public Overrides Sub BxClear()
        MyBase.BxClear()
        Me.CalPoints1.BxClear()
    End Sub

    ''' <summary>
    ''' Returns CalProcedureData1's current procedure object. Other code here checks it for Nothing,
    ''' for example when no procedure has been saved yet.
    ''' </summary>
    Public Function BxGetCalProcedure() As ValleRo.RenleRo.CalProcedure
        Return CalProcedureData1.CalProcedureObj
    End Function
End Class
End Namespace
