Imports System.Data.OleDb
Imports System.Reflection
Imports System.Runtime.Serialization
Imports FensaVik
Imports ValleRo
Imports HarmonyLib

''' <summary>
''' Patches the conversion's statement helpers and OleDbCommand for the whole process, so no other
''' test may run beside it.
''' </summary>
<CollectionDefinition("Conversion steps patched", DisableParallelization:=True)>
Public Class ConversionStepsPatchedCollection
End Class

''' <summary>Upgrade steps of DbhDBConversion, run with their statements caught instead of sent to a database.</summary>
<Collection("Conversion steps patched")>
Public Class DbConversionStepTests

    ''' <summary>A language file whose every translation starts with an apostrophe word, as French "l'...".</summary>
    Private Class ApostropheTexts
        Implements IUIText
        ''' <summary>
        ''' Every universal text comes back as "l'" in front of its default, so each literal a step
        ''' builds from a translation holds a lone apostrophe unless the step doubles it. For
        ''' example, "Barometric" arrives as l'Barometric and must be written 'l''Barometric' in
        ''' SQL.
        ''' </summary>
        Public Function GetUniversalText(sKey As String, sDefault As String) As String Implements IUIText.GetUniversalText
            Return "l'" & sDefault
        End Function
        ''' <summary>
        ''' The client-side overload adds the same prefix, so a step gets an apostrophe whichever
        ''' overload it calls.
        ''' </summary>
        Public Function GetUniversalText(sKey As String, sDefault As String, sClientSide As Boolean) As String Implements IUIText.GetUniversalText
            Return "l'" & sDefault
        End Function
        ''' <summary>
        ''' Message, report, dialog and form texts stay as their defaults; only universal texts
        ''' carry the apostrophe.
        ''' </summary>
        Public Function GetMessageText(sKey As String, sDefault As String) As String Implements IUIText.GetMessageText
            Return sDefault
        End Function
        Public Function GetReportText(sKey As String, sDefault As String) As String Implements IUIText.GetReportText
            Return sDefault
        End Function
        Public Function GetMessageText(sKey As String, sDefault As String, arg1 As String) As String Implements IUIText.GetMessageText
            Return sDefault
        End Function
        Public Function GetDialogText(sKey As String, sDefault As String) As String Implements IUIText.GetDialogText
            Return sDefault
        End Function
        Public Function GetExistingFormText(sGroup As String, sKey As String, sDefault As String) As String Implements IUIText.GetExistingFormText
            Return sDefault
        End Function
    End Class

    ''' <summary>
    ''' A private exception type, so a test can tell the failure it injected from any other error
    ''' once reflection wraps it.
    ''' </summary>
    Private Class StatementFailed
        Inherits Exception
    End Class

    ''' <summary>
    ''' Shared because Harmony prefixes are Shared methods; RecordStatement appends each statement
    ''' the conversion helpers receive, in the order they are sent.
    ''' </summary>
    Private Shared ReadOnly _statements As New List(Of String)
    ''' <summary>
    ''' Filled by the progress delegate NewConversion installs; the failure tests expect it to stay
    ''' empty.
    ''' </summary>
    Private Shared ReadOnly _progress As New List(Of Integer)
    ''' <summary>Statements that start with this text fail; Nothing lets all pass.</summary>
    Private Shared _failOn As String

    ''' <summary>
    ''' Harmony binds sSQLString by name to the helpers' own parameter. Returning False skips the
    ''' real helper, so nothing reaches a database. A statement matching _failOn throws before it is
    ''' recorded, so it never appears in _statements.
    ''' </summary>
    Private Shared Function RecordStatement(ByVal sSQLString As String) As Boolean
        If _failOn IsNot Nothing AndAlso sSQLString.StartsWith(_failOn) Then Throw New StatementFailed()
        _statements.Add(sSQLString)
        Return False
    End Function

    ''' <summary>
    ''' A prefix with no parameters that returns False, so the patched method's body never runs.
    ''' </summary>
    Private Shared Function Skip() As Boolean
        Return False
    End Function

    ' Mono has no OleDb: a command is neither built nor disposed, and its read finds no rows.
    Private Shared Function NoCommand(ByVal __instance As Object) As Boolean
        ' Harmony binds __instance to the command under construction. Returning False skips the
        ' constructor body, leaving the object unbuilt.
        GC.SuppressFinalize(__instance)
        Return False
    End Function

    ''' <summary>
    ''' A reader over a table with no columns and no rows: its first Read returns False, so every
    ''' query the step runs finds nothing.
    ''' </summary>
    Private Shared Function NoRows(ByRef __result As IDataReader) As Boolean
        __result = New DataTable().CreateDataReader()
        Return False
    End Function

    ''' <summary>
    ''' Builds the conversion without running any constructor, then sets only the progress delegate
    ''' and the text source. Every other field keeps its default.
    ''' </summary>
    Private Shared Function NewConversion(ByVal texts As IUIText) As DbhDBConversion
        ' The designer constructor builds OleDb commands, which Mono cannot.
        Dim conversion As DbhDBConversion = CType(FormatterServices.GetUninitializedObject(GetType(DbhDBConversion)), DbhDBConversion)
        ' The constructor never ran, so the finalizer is kept off this object.
        GC.SuppressFinalize(conversion)
        Dim progress As updateProgressBar = Sub(val) _progress.Add(val)
        ' The field names must match the private fields exactly; if a field is renamed, GetField
        ' returns Nothing and SetValue throws.
        GetType(DbhDBConversion).GetField("_updateProgressBar", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(conversion, progress)
        GetType(DbhDBConversion).GetField("uiText", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(conversion, texts)
        Return conversion
    End Function

    ''' <summary>
    ''' Steps are private instance methods with two parameters, and both get Nothing. An exception
    ''' inside a step reaches the caller wrapped in TargetInvocationException.
    ''' </summary>
    Private Shared Sub RunStep(ByVal conversion As DbhDBConversion, ByVal stepName As String)
        GetType(DbhDBConversion).GetMethod(stepName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(conversion, New Object() {Nothing, Nothing})
    End Sub

    ''' <summary>
    ''' Routes all three statement helpers to RecordStatement under the given id. Callers add their
    ''' own patches to the same instance, so one UnpatchAll with that id removes them all.
    ''' </summary>
    Private Shared Function Patched(ByVal id As String) As Harmony
        Dim harmony As New Harmony(id)
        Dim conv As Type = GetType(DbhDBConversion)
        harmony.Patch(AccessTools.Method(conv, "ExecuteConversionSentence"), New HarmonyMethod(GetType(DbConversionStepTests), "RecordStatement"))
        harmony.Patch(AccessTools.Method(conv, "ExecuteConversionSentenceWithParameter"), New HarmonyMethod(GetType(DbConversionStepTests), "RecordStatement"))
        harmony.Patch(AccessTools.Method(conv, "ExecuteConversionSentenceWith2Parameters"), New HarmonyMethod(GetType(DbConversionStepTests), "RecordStatement"))
        Return harmony
    End Function

    <Fact>
    Public Sub UpgradeTo131WithApostrophesInTheTranslationsQuotesEveryLiteral()
        Dim harmony As Harmony = Patched("DbConversionStepTests.131")
        ' With EntityRecordCorrection skipped and the OleDbCommand patches below in place, a
        ' command is never built or disposed, and its reads return no rows.
        harmony.Patch(AccessTools.Method(GetType(DbhDBConversion), "EntityRecordCorrection"), New HarmonyMethod(GetType(DbConversionStepTests), "Skip"))
        harmony.Patch(AccessTools.Constructor(GetType(OleDbCommand), New Type() {GetType(String), GetType(OleDbConnection), GetType(OleDbTransaction)}), New HarmonyMethod(GetType(DbConversionStepTests), "NoCommand"))
        harmony.Patch(AccessTools.Method(GetType(OleDbCommand), "Dispose", New Type() {GetType(Boolean)}), New HarmonyMethod(GetType(DbConversionStepTests), "Skip"))
        harmony.Patch(AccessTools.Method(GetType(OleDbCommand), "System.Data.IDbCommand.ExecuteReader", New Type() {GetType(CommandBehavior)}), New HarmonyMethod(GetType(DbConversionStepTests), "NoRows"))
        ' Cleared here because earlier runs in the process may have recorded statements.
        _statements.Clear()
        Try
            RunStep(NewConversion(New ApostropheTexts()), "ConvertToVersion_1_31")

            ' Both text columns hold the translated literal with its apostrophe doubled, while
            ' DESCRIPTION goes in as a ? parameter.
            Assert.Contains("INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE,EXTERNALMODULE,MANUFCODE,REMOVED) VALUES(-15007,'l''Barometric',?,'l''Barometric',256,0,1,0)", _statements)
            ' The range renames quote the word once: no statement holds an odd number of apostrophes.
            Assert.All(_statements, Sub(sql) Assert.Equal(0, sql.Count(Function(c) c = "'"c) Mod 2))
        Finally
            ' In Finally so a failing assertion still removes the patches; otherwise they would
            ' stay in force for later tests in the process.
            harmony.UnpatchAll("DbConversionStepTests.131")
        End Try
    End Sub

    <Fact>
    Public Sub UpgradeTo128StopsWhenATextLinkUpdateFails()
        Dim harmony As Harmony = Patched("DbConversionStepTests.128")
        ' Only the statement helpers and UpdateErrorResolutionValues are patched here. Every
        ' statement starting with "UPDATE REPORTTEXTLINK" then throws.
        harmony.Patch(AccessTools.Method(GetType(DbhDBConversion), "UpdateErrorResolutionValues"), New HarmonyMethod(GetType(DbConversionStepTests), "Skip"))
        _progress.Clear()
        _failOn = "UPDATE REPORTTEXTLINK"
        Try
            ' Assert.Throws demands exactly TargetInvocationException, which is what reflection
            ' wraps the step's own exception in.
            Dim failure As TargetInvocationException = Assert.Throws(Of TargetInvocationException)(
                Sub() RunStep(NewConversion(New ApostropheTexts()), "ConvertToVersion_1_28"))
            ' The inner exception being StatementFailed proves the injected failure ended the
            ' step, and no other error did.
            Assert.IsType(Of StatementFailed)(failure.InnerException)
            ' No value reached the progress delegate at any point in the run.
            Assert.Empty(_progress)
        Finally
            harmony.UnpatchAll("DbConversionStepTests.128")
            ' _failOn is shared, so it is reset in Finally to let every statement pass in later
            ' tests.
            _failOn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The theory runs twice: step 1.17 fails at its MODULEMODEL inserts, and step 1.19 at its
    ''' CALMODEL inserts.
    ''' </summary>
    <Theory>
    <InlineData("ConvertToVersion_1_17", "INSERT INTO MODULEMODEL")>
    <InlineData("ConvertToVersion_1_19", "INSERT INTO CALMODEL")>
    Public Sub UpgradeStopsWhenACalibratorModelInsertFails(ByVal stepName As String, ByVal failingStatement As String)
        ' Both rows use the same id; the collection runs them one after another, and each row
        ' unpatches in Finally.
        Dim harmony As Harmony = Patched("DbConversionStepTests.Models")
        harmony.Patch(AccessTools.Constructor(GetType(OleDbCommand), New Type() {GetType(String), GetType(OleDbConnection), GetType(OleDbTransaction)}), New HarmonyMethod(GetType(DbConversionStepTests), "NoCommand"))
        harmony.Patch(AccessTools.Method(GetType(OleDbCommand), "Dispose", New Type() {GetType(Boolean)}), New HarmonyMethod(GetType(DbConversionStepTests), "Skip"))
        harmony.Patch(AccessTools.Method(GetType(OleDbCommand), "System.Data.IDbCommand.ExecuteReader", New Type() {GetType(CommandBehavior)}), New HarmonyMethod(GetType(DbConversionStepTests), "NoRows"))
        _progress.Clear()
        _failOn = failingStatement
        Try
            Dim failure As TargetInvocationException = Assert.Throws(Of TargetInvocationException)(
                Sub() RunStep(NewConversion(New ApostropheTexts()), stepName))
            Assert.IsType(Of StatementFailed)(failure.InnerException)
            ' An empty list shows the step reported no progress once its insert failed, nor before
            ' it.
            Assert.Empty(_progress)
        Finally
            harmony.UnpatchAll("DbConversionStepTests.Models")
            _failOn = Nothing
        End Try
    End Sub

End Class
