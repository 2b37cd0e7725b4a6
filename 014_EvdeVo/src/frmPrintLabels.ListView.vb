' Handles the object list of the label printing form. A carrier node that is dropped or chosen
' fills the list with one kind of item, Pos or Dev. The kind is picked from the node type and from
' the kind already in the list, and mixing kinds is refused with a message. After every change,
' and on list click, selection change, mouse-up and drag-leave, the print and preview buttons are
' re-evaluated by the same rule. The shared recordArray feeds two paths: defineProperties pushes
' each record to SetProperties under a Table.Field key, while PropertyResolutionExists reads one
' integer by Field alone after shortening long field names.
Option Strict Off
Option Explicit On
Partial Public Class frmPrintLabels
	Inherits EvdeVo.frmBase
#Region "Member Declarations"

  ''' <summary>
  ''' Strips a Repeat1. or Repeat2. prefix, maps at most one long field name to its shorter stored
  ''' form, then reads the matching record's value as an integer. It returns False with
  ''' Integer.MinValue when no record matches or the value text is empty, so callers must check the
  ''' result before using the number.
  ''' </summary>
  Private Function PropertyResolutionExists(ByVal sName As String, ByRef propertyResolution As Integer) As Boolean
    Dim name As String
    name = ""
    ' Repeat1 is tested before Repeat2, so only one prefix kind is removed. Replace drops every
    ' occurrence of the dotted prefix, and a name holding Repeat1 without the dot passes through
    ' unchanged.
    If sName.Contains("Repeat1") Then
      name = sName.Replace("Repeat1.", "")
    ElseIf sName.Contains("Repeat2") Then
      name = sName.Replace("Repeat2.", "")
    Else
      name = sName
    End If


    ' Contains and Replace are case-sensitive here. The GoTo after each hit means only the first
    ' matching rule rewrites the name. For example, Repeat2.SCAMINIMUMWEIGHTUNCERTAINTY becomes
    ' SCAMINIMUMWEIGHTUNCERTAINTY and then SCAMINWEIGHTUNCERT, and later rules are not tried.
    If name.Contains("SWSTDDEVOFAVERAGESETPOINT") Then name = name.Replace("SWSTDDEVOFAVERAGESETPOINT", "SWSTDDEVOFAVGSETPOINT") : GoTo Label01
    If name.Contains("SWSTDDEVOFAVERAGERESETPOINT") Then name = name.Replace("SWSTDDEVOFAVERAGERESETPOINT", "SWSTDDEVOFAVGRESETPOINT") : GoTo Label01
    If name.Contains("SWSTDDEVOFAVERAGEDEADBAND") Then name = name.Replace("SWSTDDEVOFAVERAGEDEADBAND", "SWSTDDEVOFAVGDEADBAND") : GoTo Label01
    If name.Contains("SCAREPEATABILITYSTDDEVIATION") Then name = name.Replace("SCAREPEATABILITYSTDDEVIATION", "SCAREPEATABILITYSTDDEV") : GoTo Label01
    If name.Contains("SCAMINIMUMWEIGHTSTDDEVIATION") Then name = name.Replace("SCAMINIMUMWEIGHTSTDDEVIATION", "SCAMINWEIGHTSTDDEV") : GoTo Label01
    If name.Contains("SCAMINIMUMWEIGHTUNCERTAINTY") Then name = name.Replace("SCAMINIMUMWEIGHTUNCERTAINTY", "SCAMINWEIGHTUNCERT") : GoTo Label01
    If name.Contains("ABSOLUTESTDDEVIATIONOFAVERAGE") Then name = name.Replace("ABSOLUTESTDDEVIATIONOFAVERAGE", "ABSOLUTESTDDEVOFAVG") : GoTo Label01
    ' ABSOLUTESETSTDDEVIATION does not occur inside ABSOLUTESETSTDDEVOFAVERAGE, so testing it
    ' first does not hide the next rule, and the same holds for the RESET pair below. A new rule
    ' whose text contains an earlier rule's text must be placed before it.
    If name.Contains("ABSOLUTESETSTDDEVIATION") Then name = name.Replace("ABSOLUTESETSTDDEVIATION", "ABSOLUTESETSTDDEV") : GoTo Label01
    If name.Contains("ABSOLUTESETSTDDEVOFAVERAGE") Then name = name.Replace("ABSOLUTESETSTDDEVOFAVERAGE", "ABSOLUTESETSTDDEVOFAVG") : GoTo Label01
    If name.Contains("ABSOLUTERESETSTDDEVIATION") Then name = name.Replace("ABSOLUTERESETSTDDEVIATION", "ABSOLUTERESETSTDDEV") : GoTo Label01
    If name.Contains("ABSOLUTERESETSTDDEVOFAVERAGE") Then name = name.Replace("ABSOLUTERESETSTDDEVOFAVERAGE", "ABSOLUTERESETSTDDEVOFAVG") : GoTo Label01

' Reached by every rewrite and also by falling through when no rule matched, in which case the
' stripped name is used as it is.
Label01:
    ' Only the first record whose Field is the name is used. Later records with the
    ' same name are ignored.
    Dim record = (From rec As ValleRo.BxData.RecordObj In recordArray Where rec.Field = name).FirstOrDefault

    ' Only Field is compared, not Table, unlike the Table.Field keys built in defineProperties. A
    ' record whose value prints as an empty string counts as absent.
    If record Is Nothing OrElse String.IsNullOrEmpty(record.Value.ToString()) Then
      propertyResolution = Integer.MinValue
      Return False
    End If

    'return value from table record
    propertyResolution = CInt(record.Value)
    ' CInt applies Visual Basic conversion, so a value of 2.5 rounds to 2 and non-numeric text
    ' raises an exception to the caller instead of returning False.
    Return True    'property handled
  End Function

  ''' <summary>
  ''' Converts the date to Julian format.
  ''' </summary>
  ''' <param name="myDate">My date.</param>
  ''' <returns>System.Double.</returns>
  Private Function DateToJulian(ByVal myDate As Date) As Double
    ' date zero is December 30, 1899
    Dim dateZero As New Date(1899, 12, 30, 0, 0, 0)
    ' returned value represents days since the date zero
    Return myDate.Subtract(dateZero).TotalDays
  End Function

#End Region
    ''' <summary>
    ''' Adds items to the list by passing BxAddObject to BxHandleNodesByDelegate together with the
    ''' item type to gather from the node. When the list already has items, the type of the first
    ''' item decides whether Pos or Dev is gathered, which keeps the list single-kind. When the list
    ''' is empty, the node's own type decides. Afterwards the print and preview buttons are set by
    ''' the same rule the list event handlers use.
    ''' </summary>
    Public Overrides Sub BxAddObjects(ByVal carrierNode As NorleRen.Tree.CarrierNode)
        Me.Visible = True
        ' The first list item stands for the whole list, and its RenleRo is read again in each
        ' test below.
        If Me.BxObjectListView1.Items.Count > 0 Then
            ' A SetObj node is accepted for either kind and is gathered with the same kind as the
            ' list.
            If TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.SetObj Then
                If TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Pos Then
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, False)
                ElseIf TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Dev Then
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Dev), AddressOf BxAddObject, False)
                End If
            Else
                ' And evaluates both sides. A Pos or Dev node is taken only when it matches the
                ' list's kind; otherwise the later branches are tried.
                If TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Pos And TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Pos Then
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, False)
                ElseIf TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Dev And TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Dev Then
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Dev), AddressOf BxAddObject, False)
                    'Query Node
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.QueryBase Then
                    ' A query node is sorted by IsDevQuery: a Dev query fits a Dev list and any
                    ' other query fits a Pos list. A mismatch shows the mixing message and adds
                    ' nothing.
                    If CType(carrierNode.RenleRo, ValleRo.RenleRo.QueryBase).IsDevQuery And TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Dev Then
                        carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Dev), AddressOf BxAddObject, False)
                    ElseIf Not CType(carrierNode.RenleRo, ValleRo.RenleRo.QueryBase).IsDevQuery And TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Pos Then
                        carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, False)
                    Else
                        Dim message As String
                        message = TalbedexLang.LangMan.GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                        ' Resetting the form cursor before the modal MessageBox keeps the dialog
                        ' from appearing under a non-default cursor.
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        MessageBox.Show(Me, message, Me.Text)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.PlantItem Then
                    If TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Pos Then
                        ' PlantItem, WorkOrder and Base nodes pass True as the third argument,
                        ' where the direct node kinds above pass False.
                        carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, True)
                    ElseIf TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Dev Then
                        carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Dev), AddressOf BxAddObject, True)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.WorkOrder Then
                    If TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Dev Then
                        ' For a Dev list under a WorkOrder, the gathered type comes from the first
                        ' item itself and GetType(Pos) is passed as a further argument. Other
                        ' lists pass only the first item's type.
                        carrierNode.BxHandleNodesByDelegate(CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo.GetType(), AddressOf BxAddObject, True, GetType(ValleRo.RenleRo.Pos))
                    Else
                        carrierNode.BxHandleNodesByDelegate(CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo.GetType(), AddressOf BxAddObject, True)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Base Then
                    If TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Pos And TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Pos Then
                        carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, True)
                    ElseIf TypeOf (CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo) Is ValleRo.RenleRo.Dev And TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Dev Then
                        carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Dev), AddressOf BxAddObject, True)
                    Else
                        Dim message As String
                        message = TalbedexLang.LangMan.GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        MessageBox.Show(Me, message, Me.Text)
                    End If
                Else
                    ' Node kinds matched by no branch are refused with the same message.
                    Dim message As String
                    message = TalbedexLang.LangMan.GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MessageBox.Show(Me, message, Me.Text)
                End If
            End If
        Else
            ' With an empty list, a SetObj node first gathers Pos. Dev is gathered only if the
            ' list is still empty afterwards, so one drop never yields both kinds.
            If TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.SetObj Then
                carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, False)
                If Me.BxObjectListView1.Items.Count = 0 Then
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Dev), AddressOf BxAddObject, False)
                End If
            Else
                If TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Pos Then
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, False)
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Dev Then
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Dev), AddressOf BxAddObject, False)
                    'Query Node
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.QueryBase Then
                    If CType(carrierNode.RenleRo, ValleRo.RenleRo.QueryBase).IsDevQuery Then
                        carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Dev), AddressOf BxAddObject, False)
                    Else
                        carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, False)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.PlantItem Then
                    ' PlantItem and Base nodes on an empty list always start a Pos list.
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, True)
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.WorkOrder Then
                    ' A WorkOrder follows the SetObj pattern, trying Pos before Dev.
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, True)
                    If Me.BxObjectListView1.Items.Count = 0 Then
                        carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Dev), AddressOf BxAddObject, True)
                    End If
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Base Then
                    carrierNode.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.Pos), AddressOf BxAddObject, True)
                Else
                    Dim message As String
                    message = TalbedexLang.LangMan.GetDialogText("print_error_addobjects", "You can't mix different objects in the list view!")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MessageBox.Show(Me, message, Me.Text)
                End If
            End If

        End If

        'make listView to default
        Me.BxObjectListView1.Cursor = System.Windows.Forms.Cursors.Default
        ' Print and preview are enabled only when the list has items, a layout is selected and
        ' reportLayoutServices.IsLabelPrintingAllowed returns True. The four list handlers below
        ' repeat this exact rule, so a change here must be made there too.
        If Me.BxObjectListView1.Items.Count = 0 Then
            Me.butPrint.Enabled = False
            Me.butPreview.Enabled = False
        Else

            If Me.CboLayout.SelectedItem IsNot Nothing Then
                Me.butPrint.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
                Me.butPreview.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
            Else

                Me.butPrint.Enabled = False
                Me.butPreview.Enabled = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Prepares the bar to count from 1 to length in steps of 1; with length 5 it is full after
    ''' four steps from its start value of 1. Value is set to 1 before the range changes. Bringing
    ''' the bar to front and showing it puts it above the other controls.
    ''' </summary>
    Private Sub SetProgressBar(ByVal length As Integer)
        Me.ProgressBar1.Value = 1
        Me.ProgressBar1.Minimum = 1
        Me.ProgressBar1.Maximum = length
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.BringToFront()
        Me.ProgressBar1.Show()
        Me.ProgressBar1.Visible = True
    End Sub
    ''' <summary>
    ''' Re-applies the button rule when the selection changes.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.BxObjectListView1.Items.Count = 0 Then
            Me.butPrint.Enabled = False
            Me.butPreview.Enabled = False
        Else
            If Me.CboLayout.SelectedItem IsNot Nothing Then
                Me.butPrint.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
                Me.butPreview.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
            Else
                Me.butPrint.Enabled = False
                Me.butPreview.Enabled = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Re-applies the button rule on a click in the list.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.BxObjectListView1.Items.Count = 0 Then
            Me.butPrint.Enabled = False
            Me.butPreview.Enabled = False
        Else

            If Me.CboLayout.SelectedItem IsNot Nothing Then
                Me.butPrint.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
                Me.butPreview.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
            Else
                Me.butPrint.Enabled = False
                Me.butPreview.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Re-applies the button rule when a drag leaves the list, since items may have been added or
    ''' the drop abandoned.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.BxObjectListView1.Items.Count = 0 Then
            Me.butPrint.Enabled = False
            Me.butPreview.Enabled = False
        Else
            If Me.CboLayout.SelectedItem IsNot Nothing Then

                Me.butPrint.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
                Me.butPreview.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
            Else
                Me.butPrint.Enabled = False
                Me.butPreview.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Re-applies the button rule on mouse-up over the list.
    ''' </summary>
    Protected Overrides Sub BxObjectListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me.BxObjectListView1.Items.Count = 0 Then
            Me.butPrint.Enabled = False
            Me.butPreview.Enabled = False
        Else
            If Me.CboLayout.SelectedItem IsNot Nothing Then
                Me.butPrint.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
                Me.butPreview.Enabled = reportLayoutServices.IsLabelPrintingAllowed()
            Else
                Me.butPrint.Enabled = False
                Me.butPreview.Enabled = False
            End If
        End If


    End Sub
    ''' <summary>
    ''' Sends every record of recordArray to SetProperties under a key made of Table, a dot and
    ''' Field; for example, table ABC and field XYZ give ABC.XYZ. The rounding flag is read once
    ''' before the loop. One StringBuilder is reused and cleared by setting Length to 0. An
    ''' exception for any single record is swallowed, so the remaining records are still applied.
    ''' </summary>
    Public Sub defineProperties()
        Dim sbShortField As New System.Text.StringBuilder
        _bRoundAwayFromZero = ValtaRa.Value.UseAwayFromZeroRounding
        For Each record As ValleRo.BxData.RecordObj In recordArray
            Try
                sbShortField.Length = 0
                sbShortField.Append(record.Table)
                sbShortField.Append(".")
                sbShortField.Append(record.Field)
                SetProperties(sbShortField.ToString(), record.Value)
            Catch
            End Try
        Next
    End Sub
End Class
