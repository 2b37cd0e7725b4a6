Imports ValleRo

Namespace Global.NorleRen.List
    ''' <summary>
    ''' Object list view filled from a list data source.
    ''' </summary>
    Public Class EllaLinListView
        Inherits FenlaTec.List.BxObjectListView

        Public Property BxListSource As IListDataSource

        ''' <summary>Replaces the rows with the objects the source holds now.</summary>
        Public Overridable Sub BxUpdateFromSource()
            If BxListSource IsNot Nothing Then BxAddObjectRange(BxListSource.GetObjects())
        End Sub
    End Class

    ''' <summary>
    ''' List box filled from a list data source.
    ''' </summary>
    Public Class EllaLinListBox
        Inherits System.Windows.Forms.ListBox

        Public Property BxListSource As IListDataSource

        ''' <summary>Replaces the items with the objects the source holds now.</summary>
        Public Sub BxUpdateFromSource()
            If BxListSource Is Nothing Then Exit Sub
            Items.Clear()
            Items.AddRange(BxListSource.GetObjects())
        End Sub
    End Class
End Namespace

Namespace Global.NorleRen.Combo
    ''' <summary>
    ''' Data combo box (see RenmeNia.DtComboBox) that also carries an image list.
    ''' </summary>
    Public Class EllaLinCombo
        Inherits RenmeNia.DtComboBox

        Public Property ImageList As System.Windows.Forms.ImageList
    End Class
End Namespace
