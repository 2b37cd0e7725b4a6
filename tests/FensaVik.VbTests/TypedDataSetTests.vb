Imports FensaVik

''' <summary>The typed DataSets the dal components fill: rows written and read back through their typed members.</summary>
Public Class TypedDataSetTests

    <Fact>
    Public Sub CalibratorModuleRowIsFilledAndReadBackThroughTheTypedTable()
        Dim ds As New dsCalibModule()
        Dim row As dsCalibModule.CALMODULERow = ds.CALMODULE.NewCALMODULERow()
        row.SERNO = "SN-42"
        row.ISACTIVE = 1
        row.ISNEWEST = 1
        row.AUTOMATICSPECS = 0
        row.REMOVED = 0
        row.CALIBRATORCODE = 12
        row.DUEDATE = New Date(2025, 1, 31)
        ds.CALMODULE.AddCALMODULERow(row)
        ' Sets the column to DBNull after it held 12, and after the row was added.
        ' IsCALIBRATORCODENull then reports True.
        row.SetCALIBRATORCODENull()

        Assert.Equal(1, ds.CALMODULE.Count)
        Dim stored As dsCalibModule.CALMODULERow = ds.CALMODULE(0)
        Assert.Equal("SN-42", stored.SERNO)
        Assert.Equal(New Date(2025, 1, 31), stored.DUEDATE)
        Assert.True(stored.IsCALIBRATORCODENull())
        ' The database assigns CODE; until then the row carries a negative key of its own.
        Assert.True(stored.CODE < 0)
        ' FindByCODE looks the row up by its primary key, so the temporary negative key works
        ' before any database save.
        Assert.Same(stored, ds.CALMODULE.FindByCODE(stored.CODE))

        ' GetChanges returns a dsCalibModule holding only added or modified rows. The single new
        ' row is among them, so it sits at index 0.
        Dim changes As dsCalibModule = CType(ds.GetChanges(), dsCalibModule)
        Assert.Equal("SN-42", changes.CALMODULE(0).SERNO)
    End Sub

    <Fact>
    Public Sub ProcedureRowRaisesItsTypedEventAndClearsTheChecklistFields()
        Dim ds As New dsProcedure()
        Dim changed As dsProcedure.CALPROCEDURERowChangeEvent = Nothing
        ' The handler keeps the event arguments of the last RowChanged, which adding the row
        ' raises.
        AddHandler ds.CALPROCEDURE.CALPROCEDURERowChanged, Sub(sender, e) changed = e

        Dim row As dsProcedure.CALPROCEDURERow = ds.CALPROCEDURE.NewCALPROCEDURERow()
        row.NAME = "Checklist"
        row.ISACTIVE = 1
        row.ERRORTYPECODE = 2
        row.REFERENCESIDECODE = 1
        ds.CALPROCEDURE.AddCALPROCEDURERow(row)
        ' Both code columns held values when the row was added and are set to DBNull afterwards.
        row.SetERRORTYPECODENull()
        row.SetREFERENCESIDECODENull()

        Assert.NotNull(changed)
        Assert.Same(row, changed.Row)
        Assert.Equal("Checklist", ds.CALPROCEDURE(0).NAME)
        Assert.True(row.IsNull(ds.CALPROCEDURE.ERRORTYPECODEColumn))
        Assert.True(row.IsNull(ds.CALPROCEDURE.REFERENCESIDECODEColumn))
        ' Reading the typed property of a DBNull column throws StrongTypingException instead of
        ' returning a default number.
        Assert.Throws(Of StrongTypingException)(Function() row.ERRORTYPECODE)
    End Sub

End Class
