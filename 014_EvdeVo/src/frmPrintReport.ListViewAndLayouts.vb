' Keeps the print and preview buttons in step with the list view and the chosen layout, and fills
' the list view from a tree node while keeping it to a single object type, either Pos or Dev.
' Layout new, rename and delete are passed to base overloads along with the report list and the
' ".lst" extension. recordArray holds table/field/value records: defineProperties hands each one
' to SetProperties as "Table.Field", and PropertyResolutionExists reads an integer out of it by
' field name. Both of those methods loop or query over recordArray without checking it, so it must
' be assigned before either one runs.
Imports ValleRo
Imports ValleRo.BxData
Imports ValleRo.RenleRo
Imports TalbedexLang.LangMan
Imports combit.ListLabel20
Imports FenlaTec.List
Imports FenlaTec.Tree
Imports NorleRen.Tree
Imports NorleRen.List
Imports System.Linq
Imports System.Text

Partial Public Class frmPrintReport
    Inherits frmBase

#Region " Class Data "
    ''' <summary>
    ''' Records carrying Table, Field and Value. A Nothing array makes the For Each in
    ''' defineProperties and the LINQ query in PropertyResolutionExists throw.
    ''' </summary>
    Private recordArray() As RecordObj
#End Region

#Region " Event "

#Region " BxObjectListView -Events"

    ''' <summary>
    ''' Both buttons are off when the list is empty or no layout is selected; otherwise both follow
    ''' IsReportPrintingAllowed. The same rule is written out again in Click, DragLeave, MouseUp and
    ''' at the end of BxAddObjects, so a change has to be made in all five places.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsReportPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsReportPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same button rule after a click in the list view.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsReportPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsReportPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same button rule when a drag leaves the list view.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsReportPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsReportPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same button rule after a mouse button is released over the list view.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsReportPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsReportPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If
        End If
    End Sub

#End Region

#End Region

#Region " Functions "

    ''' <summary>
    ''' Unlike RenameLayout and DeleteLayout, this does not refresh the layout name list afterwards.
    ''' </summary>
    Public Overrides Sub NewLayout()
        NewLayout(ReportTypes.REPORT, reportLayoutServices.GetReportList(), ".lst")
    End Sub

    Public Overrides Sub RenameLayout()
        RenameLayout(ReportTypes.REPORT, reportLayoutServices.GetReportList(), ".lst")
        ' The name list is rebuilt after renaming so the layout combo shows the new name.
        RefreshLayoutNameList(reportLayoutServices.GetReportList())
    End Sub

    Public Overrides Sub DeleteLayout()
        ' The list is refreshed only when the dialog returns True.
        If DisplayDeleteLayoutDlg() Then
            RefreshLayoutNameList(reportLayoutServices.GetReportList())
        End If
    End Sub

    ''' <summary>
    ''' Once the list holds items, the type of item 0 decides whether Pos or Dev descendants of the
    ''' node are collected. An empty list lets the node decide instead, trying Pos first. The last
    ''' flag passed to BxHandleNodesByDelegate is True for PlantItem, WorkOrder and Base nodes and
    ''' False for the others. A mismatch resets the form cursor and shows the localized "can't mix"
    ''' message.
    ''' </summary>
    Public Overrides Sub BxAddObjects(ByVal carrierNode As CarrierNode)
        Visible = True
        If BxObjectListView1.Items.Count > 0 Then
            ' For a SetObj node, whichever type the list already holds is collected. If item 0 is
            ' neither Pos nor Dev, nothing is added and no message appears.
            If TypeOf carrierNode.RenleRo Is SetObj Then
                If TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Pos Then
                    carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, False)
                ElseIf TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Dev Then
                    carrierNode.BxHandleNodesByDelegate(GetType(Dev), AddressOf BxAddObject, False)
                End If
            Else
                If TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Pos And TypeOf carrierNode.RenleRo Is Pos Then
                    carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, False)
                ElseIf TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Dev And TypeOf carrierNode.RenleRo Is Dev Then
                    carrierNode.BxHandleNodesByDelegate(GetType(Dev), AddressOf BxAddObject, False)
                ElseIf TypeOf carrierNode.RenleRo Is QueryBase Then
                    If CType(carrierNode.RenleRo, QueryBase).IsDevQuery And TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Dev Then
                        carrierNode.BxHandleNodesByDelegate(GetType(Dev), AddressOf BxAddObject, False)
                    ElseIf CType(carrierNode.RenleRo, QueryBase).IsDevQuery = False And TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Pos Then
                        carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, False)
                    Else
                        Dim Message As String = GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                        Cursor = Cursors.Default
                        MessageBox.Show(Me, Message, Me.Text)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is PlantItem Then
                    If TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Pos Then
                        carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, True)
                    ElseIf TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Dev Then
                        carrierNode.BxHandleNodesByDelegate(GetType(Dev), AddressOf BxAddObject, True)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is WorkOrder Then
                    ' The runtime type of item 0 is passed through. When the list holds Dev items,
                    ' GetType(Pos) goes in as an extra argument, so dropping a work order on a Dev
                    ' list calls with (Dev, True, Pos).
                    If TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Dev Then
                        carrierNode.BxHandleNodesByDelegate(CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo.[GetType](), AddressOf BxAddObject, True, GetType(Pos))
                    Else
                        carrierNode.BxHandleNodesByDelegate(CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo.[GetType](), AddressOf BxAddObject, True)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is Base Then
                    If TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Pos And TypeOf carrierNode.RenleRo Is Pos Then
                        carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, True)
                    ElseIf TypeOf CType(BxObjectListView1.Items.Item(0), CarrierItem).RenleRo Is Dev And TypeOf carrierNode.RenleRo Is Dev Then
                        carrierNode.BxHandleNodesByDelegate(GetType(Dev), AddressOf BxAddObject, True)
                    Else
                        Dim Message As String = GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                        Cursor = Cursors.Default
                        MessageBox.Show(Me, Message, Me.Text)
                    End If
                Else
                    Dim Message As String = GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                    Cursor = Cursors.Default
                    MessageBox.Show(Me, Message, Me.Text)
                End If
            End If
        Else
            ' For an empty list, Pos objects are tried first, and Dev objects only if no Pos were
            ' added. For example, a set holding only Dev objects adds nothing on the Pos pass, the
            ' count stays 0, and the Dev pass fills the list.
            If TypeOf carrierNode.RenleRo Is SetObj Then
                carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, False)
                If BxObjectListView1.Items.Count = 0 Then
                    carrierNode.BxHandleNodesByDelegate(GetType(Dev), AddressOf BxAddObject, False)
                End If
            Else
                If TypeOf carrierNode.RenleRo Is Pos Then
                    carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, False)
                ElseIf TypeOf carrierNode.RenleRo Is Dev Then
                    carrierNode.BxHandleNodesByDelegate(GetType(Dev), AddressOf BxAddObject, False)
                ElseIf TypeOf carrierNode.RenleRo Is QueryBase Then
                    If CType(carrierNode.RenleRo, QueryBase).IsDevQuery Then
                        carrierNode.BxHandleNodesByDelegate(GetType(Dev), AddressOf BxAddObject, False)
                    Else
                        carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, False)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is PlantItem Then
                    carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, True)
                ElseIf TypeOf carrierNode.RenleRo Is WorkOrder Then
                    ' Same Pos-first fallback as for SetObj, so the list never ends up with both
                    ' types.
                    carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, True)
                    If BxObjectListView1.Items.Count = 0 Then
                        carrierNode.BxHandleNodesByDelegate(GetType(Dev), AddressOf BxAddObject, True)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is Base Then
                    carrierNode.BxHandleNodesByDelegate(GetType(Pos), AddressOf BxAddObject, True)
                Else
                    ' Unknown node types are refused even when the list is empty.
                    Dim Message As String = GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                    Cursor = Cursors.Default
                    MessageBox.Show(Me, Message, Me.Text)
                End If
            End If
        End If

        BxObjectListView1.Cursor = Cursors.Default

        ' The items may have just changed, so the button rule is applied again.
        If BxObjectListView1.Items.Count = 0 Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        Else
            If CboLayout.SelectedItem IsNot Nothing Then
                butPrint.Enabled = reportLayoutServices.IsReportPrintingAllowed()
                butPreview.Enabled = reportLayoutServices.IsReportPrintingAllowed()
            Else
                butPrint.Enabled = False
                butPreview.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the days since 1899-12-30, the same base OLE Automation dates use, with the time of
    ''' day as a fraction. For example, 1900-01-01 12:00 gives 2.5, and any earlier date gives a
    ''' negative value.
    ''' </summary>
    Private Function DateToJulian(ByVal myDate As Date) As Double
        Dim doubleDate As Double

        Dim BaseDate As New Date(1899, 12, 30, 0, 0, 0)

        doubleDate = myDate.Subtract(BaseDate).TotalDays

        'returns a double, making it an integer does not work for dates before 1900
        Return doubleDate
    End Function

    ''' <summary>
    ''' The bar runs from 1 to length with a step of 1, so each PerformStep moves it one unit. It is
    ''' brought to the front so it shows above the controls around it.
    ''' </summary>
    Private Sub SetProgressBar(ByVal length As Integer)
        ProgressBar1.Value = 1
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = length
        ProgressBar1.Step = 1
        ProgressBar1.BringToFront()
        ProgressBar1.Show()
        ProgressBar1.Visible = True
    End Sub

    ''' <summary>
    ''' Shortens a set of long field-name fragments to their stored forms, then looks up a record
    ''' whose Field is exactly the result. Replace keeps the rest of the name, so
    ''' "ABSOLUTESTDDEVIATIONOFAVERAGE_X" becomes "ABSOLUTESTDDEVOFAVG_X". Only the first matching
    ''' fragment in the ElseIf chain is replaced.
    ''' </summary>
    Private Function PropertyResolutionExists(ByVal sName As String, ByRef propertyResolution As Integer) As Boolean
        Dim sFieldName As String = ""
        sFieldName = sName


        If sFieldName.Contains("SWSTDDEVOFAVERAGESETPOINT") Then
            sFieldName = sFieldName.Replace("SWSTDDEVOFAVERAGESETPOINT", "SWSTDDEVOFAVGSETPOINT")
        ElseIf sFieldName.Contains("SWSTDDEVOFAVERAGERESETPOINT") Then
            sFieldName = sFieldName.Replace("SWSTDDEVOFAVERAGERESETPOINT", "SWSTDDEVOFAVGRESETPOINT")
        ElseIf sFieldName.Contains("SWSTDDEVOFAVERAGEDEADBAND") Then
            sFieldName = sFieldName.Replace("SWSTDDEVOFAVERAGEDEADBAND", "SWSTDDEVOFAVGDEADBAND")
        ElseIf sFieldName.Contains("SCAREPEATABILITYSTDDEVIATION") Then
            sFieldName = sFieldName.Replace("SCAREPEATABILITYSTDDEVIATION", "SCAREPEATABILITYSTDDEV")
        ElseIf sFieldName.Contains("SCAMINIMUMWEIGHTSTDDEVIATION") Then
            sFieldName = sFieldName.Replace("SCAMINIMUMWEIGHTSTDDEVIATION", "SCAMINWEIGHTSTDDEV")
        ElseIf sFieldName.Contains("SCAMINIMUMWEIGHTUNCERTAINTY") Then
            sFieldName = sFieldName.Replace("SCAMINIMUMWEIGHTUNCERTAINTY", "SCAMINWEIGHTUNCERT")
        ElseIf sFieldName.Contains("ABSOLUTESTDDEVIATIONOFAVERAGE") Then
            sFieldName = sFieldName.Replace("ABSOLUTESTDDEVIATIONOFAVERAGE", "ABSOLUTESTDDEVOFAVG")
        ElseIf sFieldName.Contains("ABSOLUTESETSTDDEVIATION") Then
            sFieldName = sFieldName.Replace("ABSOLUTESETSTDDEVIATION", "ABSOLUTESETSTDDEV")
        ElseIf sFieldName.Contains("ABSOLUTESETSTDDEVOFAVERAGE") Then
            sFieldName = sFieldName.Replace("ABSOLUTESETSTDDEVOFAVERAGE", "ABSOLUTESETSTDDEVOFAVG")
        ElseIf sFieldName.Contains("ABSOLUTERESETSTDDEVIATION") Then
            sFieldName = sFieldName.Replace("ABSOLUTERESETSTDDEVIATION", "ABSOLUTERESETSTDDEV")
        ElseIf sFieldName.Contains("ABSOLUTERESETSTDDEVOFAVERAGE") Then
            sFieldName = sFieldName.Replace("ABSOLUTERESETSTDDEVOFAVERAGE", "ABSOLUTERESETSTDDEVOFAVG")
        End If


        Dim recordObject As RecordObj = Nothing

        ' The match on Field is exact and case-sensitive. If records share a name, the first
        ' one in recordArray wins.
        recordObject = (From record In recordArray
            Where record.Field = sFieldName).FirstOrDefault()

        ' A record whose Value prints as empty counts as missing, just like no record at all. The
        ' out value is then Int32.MinValue.
        If recordObject Is Nothing OrElse String.IsNullOrEmpty(recordObject.Value.ToString()) Then
            propertyResolution = Int32.MinValue
            Return False
        End If

        ' CInt rounds half to even, so a value of "2.5" gives 2 and "3.5" gives 4. Text that isn't
        ' numeric throws InvalidCastException.
        propertyResolution = CInt(recordObject.Value)

        Return True
    End Function

    ''' <summary>
    ''' Returns a new list of the entries whose IsAverage is True, or the passed-in list itself when
    ''' there are none. For example, three events with one average give a one-item list, and three
    ''' events with no averages give back the same three-item instance. Every element must be a
    ''' Result, or the loop's cast throws.
    ''' </summary>
    Private Function GetAverageRepeatsFromEvents(ByVal Events As ArrayList) As ArrayList
        Dim AvgReps As New ArrayList

        For Each Ev As Result In Events
            If Ev.IsAverage Then
                AvgReps.Add(Ev)
            End If
        Next

        If (AvgReps.Count > 0) Then
            Return AvgReps
        Else
            Return Events
        End If
    End Function

    ''' <summary>
    ''' Reads the rounding setting, then passes each record to SetProperties under the name
    ''' "Table.Field", so Table "A" with Field "B" gives "A.B". A single StringBuilder is reused,
    ''' and setting Length to 0 clears the previous name. Any exception from one record is
    ''' swallowed, so the remaining records are still set.
    ''' </summary>
    Public Sub defineProperties()

        Dim variableName As New StringBuilder()
        _bRoundAwayFromZero = ValtaRa.Value.UseAwayFromZeroRounding

        For Each record As RecordObj In recordArray

            Try
                variableName.Length = 0
                variableName.Append(record.Table)
                variableName.Append(".")
                variableName.Append(record.Field)

                SetProperties(variableName.ToString(), record.Value)
            Catch

            End Try

        Next

    End Sub

#End Region

End Class
