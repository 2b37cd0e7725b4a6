' Shows and edits one manufacturer record through an embedded data view and keeps a
' linked-documents panel tied to that record. The refresh, end-of-edit and create-new overrides
' each run the base logic first. They then point the panel at the current manufacturer's database
' code with the manufacturer parent type, so the panel follows whatever record the data view
' holds. Deletion first asks the data view which models still reference the manufacturer, and
' either lists the blocking references or deletes.
Imports TalbedexLang.LangMan, JalriZo
Imports RenmeNia, AlmeTor.AutoPosHelper

Namespace DataForm
Partial Public Class ManufacturView
    Implements ValleRo.IDeletable

    Public Sub New()
        InitializeComponent()
        ' The data view gets the shared session before anything else reads it.
        ManufacturViewData1.Session = Talbedex.Session
        ' The documents panel is shown only when the session permits action -551.
        DocumentLinkView.Visible = Talbedex.Session.ActionAllowed(-551)
    End Sub

    Public Overrides Sub BxUpdateFromSource()
        'DocumentLink
        MyBase.BxUpdateFromSource()
        ' With no manufacturer loaded, the panel is neither re-pointed nor refreshed.
        If Not ManufacturViewData1.ManufacturObj Is Nothing Then
            DocumentLinkView.parentCode = ManufacturViewData1.ManufacturObj.DbCode
            DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.MANUFACTUR
            DocumentLinkView.BxUpdateFromSource()
        End If
    End Sub

    Public Overrides Sub EndEdit()

        MyBase.EndEdit()
        'DocumentLink
        If Not ManufacturViewData1.ManufacturObj Is Nothing Then DocumentLinkView.parentCode = ManufacturViewData1.ManufacturObj.DbCode
        DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.MANUFACTUR
        ' The panel's document changes are written only if the panel reports any. The delete,
        ' update and add lists, the before and after snapshots, and the record key go in one save
        ' call. The panel is then refreshed to reload what was saved.
        If DocumentLinkView.DocumentDataChanged() Then
            DocumentLinkView.DocumentLinkList.SaveDocumentList(DocumentLinkView.GetDeleteDocumentLinkList(),
                                                               DocumentLinkView.GetUpdateDocumentLinkList(),
                                                               DocumentLinkView.GetAddDocumentLinkList(),
                                                               DocumentLinkView.GetFriendlyName(),
                                                               ManufacturViewData1.GetObjectKeyFieldValue(),
                                                               DocumentLinkView.GetBeforeDocumentList(),
                                                               DocumentLinkView.GetAfterDocumentList())

            DocumentLinkView.BxUpdateFromSource()
        End If

    End Sub


    Public Overrides Sub CreateNew()
        MyBase.CreateNew()
        ' A new record has no database code yet, so 0 leaves the panel with no parent documents.
        DocumentLinkView.parentCode = 0
        DocumentLinkView.BxUpdateFromSource()
    End Sub


    Public ReadOnly Property BxManufacturObj() As ValleRo.RenleRo.Manufacturer
        Get
            Return ManufacturViewData1.ManufacturObj
        End Get
    End Property

    'NEM HASZNALJUK
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean

        Return True
    End Function
    'NEM HASZNALJUK
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object

        Return Nothing

    End Function

    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
    End Function

    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String

        Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)

    End Function

    'Gyarto torlese
    Public Sub Delete() Implements ValleRo.IDeletable.Delete

        If ConfirmDelete() Then
            Try
                Dim ms03 As String
                Dim hibauzenet As String
                Dim checkField As Integer

                ' The result is a bit mask of referencing model kinds. Zero means no references.
                checkField = ManufacturViewData1.IsCurrentManufacturerLinks(ManufacturViewData1.ManufacturObj)

                If checkField <> 0 Then
                    Dim sList As String = ""

                    ' Only bits with values 2, 4 and 8 are read. For example, 10 sets bits 2 and
                    ' 8, giving "Calibrator Model, Device Model". Bit value 1 is never examined.
                    For base As Integer = 1 To 3
                        If (checkField And CInt(2 ^ base)) = CInt(2 ^ base) Then

                            ' The separator goes only between names, never before the first one.
                            If Len(sList) > 0 Then
                                ms03 = ", "
                            Else
                                ms03 = ""
                            End If

                            sList += ms03

                            Select Case base
                                Case 1
                                    sList += GetuniversalText("manuf_ref_calibrator_model", "Calibrator Model")
                                Case 2
                                    sList += GetuniversalText("manuf_ref_module_model", "Module Model")
                                Case 3
                                    sList += GetuniversalText("manuf_ref_device_model", "Device Model")
                            End Select

                        End If
                    Next

                    ms03 = GetuniversalText("delete_manufacturer", "Delete Manufacturer")
                    ' %1 takes the manufacturer's display text and %2 the joined kinds list.
                    hibauzenet = GetDialogText("cannot_delete_manufacturer", "Manufacturer '%1' is referenced from some %2. Manufacturer can't be deleted as long as there are models defined.", ManufacturViewData1.ManufacturObj.ToString, Trim(sList))

                    MessageBox.Show(hibauzenet, ms03, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Else

                    ' Deletion happens only when no reference bits were set.
                    ManufacturViewData1.Delete()

                End If


            Catch sqlEx As System.Data.OleDb.OleDbException
                ' OleDb errors go back to the caller unhandled after the confirmation.
                Throw sqlEx
            End Try
        End If

    End Sub

    Protected Overrides Function GetFriendlyNameByField(sTable As String, sField As String) As String
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function

    Public Overrides Function ToString() As String
        ' The caption comes from localized form text with a fixed fallback.
        Return GetFormText("ManufacturView", "Manufacturer", ReturnTextTypes.Normal)
    End Function

End Class
End Namespace
