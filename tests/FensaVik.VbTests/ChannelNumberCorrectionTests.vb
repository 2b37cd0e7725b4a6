Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Runtime.Serialization
Imports FensaVik
Imports HarmonyLib

''' <summary>
''' Patches OleDbCommand for the whole process, so no other test may run beside it.
''' </summary>
<CollectionDefinition("OleDbCommand patched", DisableParallelization:=True)>
Public Class OleDbCommandPatchedCollection
End Class

''' <summary>The channel renumbering of the 1.11 conversion (DeviceFunctionChannelNumberCorrection).</summary>
<Collection("OleDbCommand patched")>
Public Class ChannelNumberCorrectionTests

    ''' <summary>The FUNC rows the SELECT returns, ordered by DEVCODE and CHANNELNUMBER.</summary>
    Private Shared _func As DataTable
    Private Shared _sql As String
    Private Shared ReadOnly _updates As New List(Of String)

    Private Shared Function NewCommand(ByVal __instance As OleDbCommand, ByVal __0 As String) As Boolean
        ' No OleDb here (Mono): the command only remembers its text, and has nothing to finalize.
        GC.SuppressFinalize(__instance)
        _sql = __0
        Return False
    End Function

    Private Shared Function ReadFunc(ByRef __result As IDataReader) As Boolean
        Assert.StartsWith("SELECT FUNCCODE, DEVCODE, CHANNELNUMBER FROM FUNC", _sql)
        __result = _func.CreateDataReader()
        Return False
    End Function

    Private Shared Function WriteFunc(ByRef __result As Integer) As Boolean
        _updates.Add(_sql)
        __result = 1
        Return False
    End Function

    Private Shared Function Skip() As Boolean
        Return False
    End Function

    <Fact>
    Public Sub EveryFunctionOfADeviceEndsOnItsOwnChannel()
        _func = New DataTable()
        _func.Columns.Add("FUNCCODE", GetType(Integer))
        _func.Columns.Add("DEVCODE", GetType(Integer))
        _func.Columns.Add("CHANNELNUMBER", GetType(Integer))
        ' Device 7 has channels 1, 1, 2; device 8 starts again at 1.
        _func.Rows.Add(1, 7, 1)
        _func.Rows.Add(2, 7, 1)
        _func.Rows.Add(3, 7, 2)
        _func.Rows.Add(4, 8, 1)
        _func.Rows.Add(5, 8, 1)
        _updates.Clear()

        Dim harmony As New Harmony("ChannelNumberCorrectionTests")
        harmony.Patch(AccessTools.Constructor(GetType(OleDbCommand), {GetType(String), GetType(OleDbConnection), GetType(OleDbTransaction)}),
                      New HarmonyMethod(GetType(ChannelNumberCorrectionTests), "NewCommand"))
        harmony.Patch(AccessTools.Method(GetType(OleDbCommand), "System.Data.IDbCommand.ExecuteReader", {GetType(CommandBehavior)}),
                      New HarmonyMethod(GetType(ChannelNumberCorrectionTests), "ReadFunc"))
        harmony.Patch(AccessTools.Method(GetType(OleDbCommand), "ExecuteNonQuery"),
                      New HarmonyMethod(GetType(ChannelNumberCorrectionTests), "WriteFunc"))
        harmony.Patch(AccessTools.Method(GetType(OleDbCommand), "Dispose", {GetType(Boolean)}),
                      New HarmonyMethod(GetType(ChannelNumberCorrectionTests), "Skip"))
        Try
            ' The step uses no member of the conversion object, so it is not built (its designer
            ' commands need OleDb).
            Dim conversion As Object = FormatterServices.GetUninitializedObject(GetType(DbhDBConversion))
            GC.SuppressFinalize(conversion)
            GetType(DbhDBConversion).GetMethod("DeviceFunctionChannelNumberCorrection", BindingFlags.Instance Or BindingFlags.NonPublic) _
                .Invoke(conversion, New Object() {Nothing, Nothing})
        Finally
            harmony.UnpatchAll("ChannelNumberCorrectionTests")
        End Try

        Assert.Equal(New String() {
                         "UPDATE FUNC SET CHANNELNUMBER = 2 WHERE (FUNCCODE = 2)",
                         "UPDATE FUNC SET CHANNELNUMBER = 3 WHERE (FUNCCODE = 3)",
                         "UPDATE FUNC SET CHANNELNUMBER = 2 WHERE (FUNCCODE = 5)"}, _updates.ToArray())
    End Sub

End Class
