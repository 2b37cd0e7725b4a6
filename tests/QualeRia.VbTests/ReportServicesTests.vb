Imports System.Data
Imports System.Reflection
Imports System.Runtime.Serialization
Imports ValleRo.BxData

''' <summary>
''' The lists that ReportServices joins for a report, built from plain rows: no database.
''' </summary>
Public Class ReportServicesTests

    <Fact>
    Public Sub CheckListGroups_ListAGroupWhoseNameIsPartOfAnother()
        Dim rows As New DataTable()
        rows.Columns.Add("ID")
        rows.Columns.Add("DESCRIPTION")
        rows.Columns.Add("GROUPNAME")
        ' "Group 10" comes first and contains "Group 1", and "Group 1" then appears on two rows.
        rows.Rows.Add("1", "Valve", "Group 10")
        rows.Rows.Add("2", "Seal", "Group 1")
        rows.Rows.Add("3", "Stem", "Group 1")
        ' GetUninitializedObject skips the constructor, so no session or database is needed; only
        ' _bCheckList is set.
        Dim services As BrideLia.ReportServices = CType(FormatterServices.GetUninitializedObject(GetType(BrideLia.ReportServices)), BrideLia.ReportServices)
        GetType(BrideLia.ReportServices).GetField("_bCheckList", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(services, True)

        Dim records As ArrayList = services.GetCheckListNominalItemVariables(New ArrayList(), "Calibration.Procedure", rows.CreateDataReader())

        ' The groups keep their row order, "Group 1" appears once, and the text ends with a
        ' trailing space.
        Assert.Equal("Group 10; Group 1 ", records.Cast(Of RecordObj)().Single(Function(r) r.Field = "CHECKLISTGROUPS").Value)
    End Sub

    <Fact>
    Public Sub ReferenceList_ListsACalibratorWhoseNameIsPartOfAnother()
        Dim makeList As MethodInfo = GetType(BrideLia.ReportServices).GetMethod("MakeListFromArray", BindingFlags.Static Or BindingFlags.NonPublic)

        ' "M1" appears inside the existing "M1 : 42", the empty entry is passed over, and the
        ' second "M1" is a duplicate.
        Dim list As Object = makeList.Invoke(Nothing, New Object() {New ArrayList From {"M1", "", "M1"}, "M1 : 42", False})

        ' "M1" is still added once, after the existing text and a "; " separator.
        Assert.Equal("M1 : 42; M1", list)
    End Sub

End Class
