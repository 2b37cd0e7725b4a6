Imports System.Reflection
Imports System.Text.RegularExpressions
Imports FensaVik
Imports ValleRo.RenleRo

''' <summary>Commands and SQL the data handlers build from their callers' input, and the conversion steps.</summary>
Public Class DbhCommandTests

    <Fact>
    Public Sub SiteAccessibilityQueryNamesTheCallersTableObjectAndUser()
        ' The table and key column are taken from the caller as they are. The object code 315 and
        ' the user's code 42 are written into the SQL as plain numbers.
        Dim sql As String = DbhUser.BuildSiteAccessibilityQuery("DEVICEACCESSIBILITY", "DEVCODE", 315, New User("Tester", 42))

        Assert.Equal("SELECT PERSONGROUP.CODE, PERSONGROUP.NAME FROM PERSONGROUP INNER JOIN DEVICEACCESSIBILITY " &
                     "ON PERSONGROUP.CODE = DEVICEACCESSIBILITY.PGRPCODE WHERE (DEVICEACCESSIBILITY.DEVCODE = 315) " &
                     "AND (PERSONGROUP.ISSITEGROUP = 1) AND (PERSONGROUP.CODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = 42)) " &
                     "ORDER BY PERSONGROUP.NAME", sql)
    End Sub

    <Fact>
    Public Sub PositionAndDeviceCommandsSelectTheColumnsTheirReadersTake()
        ' Reads each designer command text from the type's resources, so no handler, and no OleDb
        ' command, is built.
        Dim positionText As String = New System.ComponentModel.ComponentResourceManager(GetType(DbhPosition)).GetString("cmdGetPosition.CommandText")
        Dim deviceText As String = New System.ComponentModel.ComponentResourceManager(GetType(DbhDevice)).GetString("cmdGetDeviceById.CommandText")

        ' Assert.Contains checks a substring, so a column passes if its name appears anywhere in
        ' the text.
        For Each column In {"POSID", "POSCODE", "STATUS", "NDEV", "ISACTIVE", "NAME", "EARLIESTDUEDATE"}
            Assert.Contains(column, positionText)
        Next
        For Each column In {"DEVID", "DEVCODE", "STATUS", "NPOS", "NSPARE", "ISACTIVE", "SERNO", "EARLIESTDUEDATE"}
            Assert.Contains(column, deviceText)
        Next
        ' Each command must end on its single ? key parameter.
        Assert.EndsWith("WHERE (POSITION.POSCODE = ?)", positionText)
        Assert.EndsWith("WHERE (DEVICE.DEVID = ?)", deviceText)
    End Sub

    <Fact>
    Public Sub DeviceWithADueDateAndNoActiveFlagIsReadAsActive()
        ' The designer constructor builds OleDb commands, which Mono cannot.
        Dim handler As DbhDevice = CType(System.Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(DbhDevice)), DbhDevice)
        GC.SuppressFinalize(handler)
        ' The due limit is today plus 14 days.
        Dim dueLimit As GetDueLimitDateDelegate = Function() Today.AddDays(14)
        GetType(DbhDevice).GetField("getDueLimitDate", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(handler, dueLimit)
        Dim rows As New DataTable()
        For Each column In {"DEVID", "DEVCODE", "STATUS", "NPOS", "NSPARE", "ISACTIVE", "SERNO", "EARLIESTDUEDATE"}
            ' EARLIESTDUEDATE is typed Date and the rest Object, so STATUS and ISACTIVE can hold
            ' DBNull.
            rows.Columns.Add(column, If(column = "EARLIESTDUEDATE", GetType(Date), GetType(Object)))
        Next
        ' STATUS and ISACTIVE are DBNull, and the due date is yesterday, one day before today and
        ' well inside the 14-day limit.
        rows.Rows.Add("D-100", 7, DBNull.Value, 1, 0, DBNull.Value, "SN-1", Today.AddDays(-1))
        Dim reader As IDataReader = rows.CreateDataReader()
        ' Moves the reader onto the single row before CreateDevByReader reads it.
        reader.Read()

        Dim device As Dev = handler.CreateDevByReader(reader)

        Assert.Equal(ImageIndexes.DEV_POS, device.ImageIndex)
        Assert.Equal(DueStatus.OVERDUED, device.DueState)
    End Sub

    <Fact>
    Public Sub ConversionHasAStepForEveryVersionFromOneElevenToOneThirtyTwo()
        ' Parses N from each private instance method named exactly ConvertToVersion_1_N, then
        ' sorts the numbers.
        Dim steps = GetType(DbhDBConversion).GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Select(Function(m) Regex.Match(m.Name, "^ConvertToVersion_1_(\d+)$")) _
            .Where(Function(m) m.Success).Select(Function(m) Integer.Parse(m.Groups(1).Value)).OrderBy(Function(v) v).ToList()

        ' Range(11, 22) gives 11 to 32. Equality fails on a gap, on a step beyond 32 and on two
        ' methods with the same number.
        Assert.Equal(Enumerable.Range(11, 22).ToList(), steps)
    End Sub

End Class
