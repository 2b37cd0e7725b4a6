' Backs the history-trend print form: it manages report layouts, fills the object list view from
' tree nodes, keeps the print and preview buttons in step with the list, and feeds record values
' into the report. Layout commands call the form's three-argument layout overloads with the
' history-trend layout list and the ".lst" extension, then reload the layout combo. BxAddObjects
' lets the list hold either PosFunc or DevFunc objects, never both, and the first item in the list
' decides which. Print and preview are enabled only when the list has items, a layout is selected
' in CboLayout and reportLayoutServices allows history-trend printing. Both
' PropertyResolutionExists and defineProperties read the shared recordArray.
Imports ValleRo.RenleRo
Imports System.Data.OleDb
Imports ValtaRa
Imports ValleRo
Imports TalbedexLang
Imports NorleRen
Imports System.Text
Imports JalriZo.List
Imports QualeRia
Imports FenlaTec
Partial Public Class frmPrintHistoryTrend
    Inherits frmBase

#Region "Layout"
    ''' <summary>
    ''' Determines PropertyOfResolution S_PropertyResolution_ForSystem best matching to current report field name
    ''' </summary>
    ''' <param name="sName">current report field name</param>
    ''' <param name="propertyResolution">If we need special resolution for current property it will be set</param>
    ''' <returns>Boolean</returns>
    Private Function PropertyResolutionExists(ByVal sName As String, ByRef propertyResolution As Integer) As Boolean
        ' The name is normalised before the lookup: every "Repeat1." (or else every "Repeat2.") is
        ' removed, then at most one long token is swapped for its short field form, because the
        ' branches are exclusive. For example, "Repeat1.SWSTDDEVOFAVERAGESETPOINT" becomes
        ' "SWSTDDEVOFAVERAGESETPOINT" and then "SWSTDDEVOFAVGSETPOINT". A name that contains
        ' "Repeat1" with no dot after it keeps that text.
        Dim sTmp As String = ""
        If sName.Contains("Repeat1") Then
            sTmp = sName.Replace("Repeat1.", "")
        ElseIf sName.Contains("Repeat2") Then
            sTmp = sName.Replace("Repeat2.", "")
        Else
            sTmp = sName
        End If

        If sTmp.Contains("SWSTDDEVOFAVERAGESETPOINT") Then
            sTmp = sTmp.Replace("SWSTDDEVOFAVERAGESETPOINT", "SWSTDDEVOFAVGSETPOINT")
        ElseIf sTmp.Contains("SWSTDDEVOFAVERAGERESETPOINT") Then
            sTmp = sTmp.Replace("SWSTDDEVOFAVERAGERESETPOINT", "SWSTDDEVOFAVGRESETPOINT")
        ElseIf sTmp.Contains("SWSTDDEVOFAVERAGEDEADBAND") Then
            sTmp = sTmp.Replace("SWSTDDEVOFAVERAGEDEADBAND", "SWSTDDEVOFAVGDEADBAND")
        ElseIf sTmp.Contains("SCAREPEATABILITYSTDDEVIATION") Then
            sTmp = sTmp.Replace("SCAREPEATABILITYSTDDEVIATION", "SCAREPEATABILITYSTDDEV")
        ElseIf sTmp.Contains("SCAMINIMUMWEIGHTSTDDEVIATION") Then
            sTmp = sTmp.Replace("SCAMINIMUMWEIGHTSTDDEVIATION", "SCAMINWEIGHTSTDDEV")
        ElseIf sTmp.Contains("SCAMINIMUMWEIGHTUNCERTAINTY") Then
            sTmp = sTmp.Replace("SCAMINIMUMWEIGHTUNCERTAINTY", "SCAMINWEIGHTUNCERT")
        ElseIf sTmp.Contains("ABSOLUTESTDDEVIATIONOFAVERAGE") Then
            sTmp = sTmp.Replace("ABSOLUTESTDDEVIATIONOFAVERAGE", "ABSOLUTESTDDEVOFAVG")
        ElseIf sTmp.Contains("ABSOLUTESETSTDDEVIATION") Then
            sTmp = sTmp.Replace("ABSOLUTESETSTDDEVIATION", "ABSOLUTESETSTDDEV")
        ElseIf sTmp.Contains("ABSOLUTESETSTDDEVOFAVERAGE") Then
            sTmp = sTmp.Replace("ABSOLUTESETSTDDEVOFAVERAGE", "ABSOLUTESETSTDDEVOFAVG")
        ElseIf sTmp.Contains("ABSOLUTERESETSTDDEVIATION") Then
            sTmp = sTmp.Replace("ABSOLUTERESETSTDDEVIATION", "ABSOLUTERESETSTDDEV")
        ElseIf sTmp.Contains("ABSOLUTERESETSTDDEVOFAVERAGE") Then
            sTmp = sTmp.Replace("ABSOLUTERESETSTDDEVOFAVERAGE", "ABSOLUTERESETSTDDEVOFAVG")
        End If

        ' Only Field is compared, not Table, so the first record in recordArray with a matching
        ' field wins, whatever its table.
        Dim objRecord As BxData.RecordObj
        objRecord = _
            (From objRec In recordArray Where objRec.Field = sTmp).FirstOrDefault

        ' A missing record and an empty value give the same result: the out value is
        ' Integer.MinValue and the function returns False.
        If objRecord Is Nothing OrElse String.IsNullOrEmpty(objRecord.Value.ToString()) Then
            propertyResolution = Integer.MinValue
            Return False
        End If

        ' CInt throws on text that is not numeric, and it rounds halves to even, so "2.5" gives 2.
        propertyResolution = CInt(objRecord.Value)
        Return True
    End Function


    Public Overrides Sub NewLayout()
        Me.NewLayout(ReportTypes.HISTORYTREND, reportLayoutServices.GetHistoryTrendList(), ".lst")
    End Sub

    Public Overrides Sub RenameLayout()
        Me.RenameLayout(ReportTypes.HISTORYTREND, reportLayoutServices.GetHistoryTrendList(), ".lst")
        ' The list is fetched again after the rename so that the combo shows the new name.
        RefreshLayoutNameList(reportLayoutServices.GetHistoryTrendList())
    End Sub

    Public Overrides Sub DeleteLayout()
        ' The combo is reloaded only when the dialog reports True.
        If DisplayDeleteLayoutDlg() Then
            RefreshLayoutNameList(reportLayoutServices.GetHistoryTrendList())
        End If
    End Sub

#End Region

#Region "ListView"
    ''' <summary>
    ''' When the list already has items, the type of its first item (PosFunc or DevFunc) decides
    ''' which descendant type may be taken from the dropped node. When the list is empty, the node's
    ''' own type decides. Each case that cannot be matched shows the same localised "can't mix"
    ''' message and adds nothing.
    ''' </summary>
    Public Overrides Sub BxAddObjects(ByVal carrierNode As Tree.CarrierNode)
        Me.Visible = True

        If BxObjectListView1.Items.Count > 0 Then
            ' For a set, objects are added only if the first item is a PosFunc or a DevFunc.
            ' Otherwise nothing is added and no message appears.
            If TypeOf carrierNode.RenleRo Is SetObj Then
                If TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is PosFunc Then
                    carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)
                ElseIf TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is DevFunc Then
                    carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, True)
                End If

            Else
                If TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is PosFunc And TypeOf carrierNode.RenleRo Is PosFunc Then
                    carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, False)
                ElseIf TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is DevFunc And TypeOf carrierNode.RenleRo Is DevFunc Then
                    carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, False)
                ElseIf TypeOf carrierNode.RenleRo Is QueryBase Then
                    If CType(carrierNode.RenleRo, QueryBase).IsDevQuery And TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is DevFunc Then
                        carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, False)
                    ElseIf Not CType(carrierNode.RenleRo, QueryBase).IsDevQuery And TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is PosFunc Then
                        carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, False)
                    Else
                        Dim msg As String = LangMan.GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                        ' The cursor is reset before the modal message so that the user does not
                        ' get a busy cursor on the dialog.
                        Me.Cursor = Cursors.Default
                        MessageBox.Show(Me, msg, Me.Text)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is PlantItem Then
                    If TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is PosFunc Then
                        carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)
                    ElseIf TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is DevFunc Then
                        carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, True)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is WorkOrder Then
                    ' For a work order, the runtime type of the first item is passed on as it is,
                    ' so only objects of exactly that kind's type are collected.
                    carrierNode.BxHandleNodesByDelegate(CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo.GetType(), AddressOf Me.BxAddObject, True)
                ElseIf TypeOf carrierNode.RenleRo Is Base Then
                    If TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is PosFunc And TypeOf carrierNode.RenleRo Is PosFunc Then
                        carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)
                    ElseIf TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is DevFunc And TypeOf carrierNode.RenleRo Is DevFunc Then
                        carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, True)
                    ElseIf TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is PosFunc And TypeOf carrierNode.RenleRo Is Pos Then
                        carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)
                    ElseIf TypeOf CType(BxObjectListView1.Items(0), List.CarrierItem).RenleRo Is DevFunc And TypeOf carrierNode.RenleRo Is Dev Then
                        carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, True)
                    Else
                        Dim msg As String = LangMan.GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                        Me.Cursor = Cursors.Default
                        MessageBox.Show(Me, msg, Me.Text)
                    End If

                Else
                    Dim msg As String = LangMan.GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                    Me.Cursor = Cursors.Default
                    MessageBox.Show(Me, msg, Me.Text)
                End If
            End If
        Else
            ' With an empty list, a set first tries PosFunc descendants. DevFunc descendants are
            ' tried only if that pass added nothing, so a set with both kinds yields PosFunc items
            ' only.
            If TypeOf carrierNode.RenleRo Is SetObj Then
                carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)
                If BxObjectListView1.Items.Count = 0 Then
                    carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, True)
                End If
            Else
                If TypeOf carrierNode.RenleRo Is PosFunc Then
                    carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, False)

                ElseIf TypeOf carrierNode.RenleRo Is DevFunc Then
                    carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, False)

                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.QueryBase Then
                    ' The query kind chooses the descendant type when nothing is listed yet.
                    If CType(carrierNode.RenleRo, ValleRo.RenleRo.QueryBase).IsDevQuery Then
                        carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, True)
                    Else
                        carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is PlantItem Then
                    carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)

                ElseIf TypeOf carrierNode.RenleRo Is WorkOrder Then
                    ' Same fallback as for a set: PosFunc first, then DevFunc only if the list is
                    ' still empty.
                    carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)
                    If BxObjectListView1.Items.Count = 0 Then
                        carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, True)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is Pos Then
                    carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)

                ElseIf TypeOf carrierNode.RenleRo Is Dev Then
                    carrierNode.BxHandleNodesByDelegate(GetType(DevFunc), AddressOf BxAddObject, True)

                ElseIf TypeOf carrierNode.RenleRo Is Base Then
                    ' Any other Base node defaults to PosFunc descendants.
                    carrierNode.BxHandleNodesByDelegate(GetType(PosFunc), AddressOf BxAddObject, True)

                Else
                    Dim msg As String = LangMan.GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                    Me.Cursor = Cursors.Default
                    MessageBox.Show(Me, msg, Me.Text)
                End If
            End If
        End If

        BxObjectListView1.Cursor = Cursors.Default

        ' Button rule, repeated in the four list-view handlers below: an empty list or no selected
        ' layout disables both buttons; otherwise the service's permission decides.
        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Returns the days, with the time as a fraction, since midnight on 30 Dec 1899, the OLE
    ''' Automation date origin. For example, 1 Jan 1900 at 12:00 gives 2.5, and earlier dates give
    ''' negative values.
    ''' </summary>
    Private Function DateToJulian(ByVal myDate As Date) As Double

        Dim d As New DateTime(1899, 12, 30, 0, 0, 0)
        Dim result As TimeSpan

        result = myDate.Subtract(d)

        ' DateTimeKind is not considered; the two values are subtracted as they stand.
        DateToJulian = result.TotalDays

    End Function


    ''' <summary>
    ''' The bar runs from 1 to length in steps of 1, so a caller that advances it once per item
    ''' reaches Maximum after length minus 1 steps. For example, length 10 gives 9 steps.
    ''' </summary>
    Private Sub SetProgressBar(ByVal length As Integer)

        ' Value is set before the new range is applied, so 1 must already lie inside the bar's
        ' current range.
        ProgressBar1.Value = 1
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = length
        ProgressBar1.Step = 1
        ProgressBar1.BringToFront()
        ProgressBar1.Show()
        ProgressBar1.Visible = True

    End Sub

    ''' <summary>
    ''' Selection changes re-evaluate the print/preview state with the same rule used after objects
    ''' are added.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' A click re-evaluates the button state in the same way.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Leaving a drag may have changed the list, so the buttons are re-evaluated.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' A mouse release re-evaluates the buttons, covering list changes that no other event handled
    ''' here catches.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsHistoryTrendPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Passes each record to SetProperties under the key "Table.Field", for example "T.F" for table
    ''' T and field F.
    ''' </summary>
    Public Sub defineProperties()

        ' One builder serves every record and is cleared at the start of each pass.
        Dim propertyName As New StringBuilder

        ' The rounding flag is read before any property is set, so it holds the same value for
        ' every record in the loop.
        _bRoundAwayFromZero = Value.UseAwayFromZeroRounding

        For Each objRecord As BxData.RecordObj In recordArray
            ' Any exception from one record is swallowed, so the remaining records are still
            ' processed and the failure leaves no trace.
            Try
                propertyName.Length = 0
                propertyName.Append(objRecord.Table)
                propertyName.Append(".")
                propertyName.Append(objRecord.Field)

                SetProperties(propertyName.ToString, objRecord.Value)
            Catch ex As System.Exception
            End Try
        Next

    End Sub

End Class
