' Builds report variables for switch calibration points, checklist summaries and plant paths as
' RecordObj entries appended to an ArrayList. Switch points come from one open reader and become a
' fixed grid of twelve named cells per point. Checklist data is gathered by running the class's
' command fields against a supplied connection; each command is re-bound and its CODE or FUNCCODE
' parameter set before every execution. GetCheckListVariables calls the two checklist builders in
' a set order, and both check the _bCheckList field to choose between real values and empty
' placeholders. The plant helpers turn a dot-separated path of numeric codes into readable text
' with one scalar lookup per code.
Imports System.ComponentModel
Imports ValleRo.BxData
Imports ValtaRa
Imports SelsaRel
Imports ValleRo
Imports AldeNex
Imports WelmeRex
Imports WelmeRexExt

Partial Public Class ReportServices
    Inherits Component
    Implements IReportServices



    ''' <summary>
    ''' Turns up to 50 reader rows into exactly 600 RecordObj cells, twelve per point numbered 1 to
    ''' 50, all under Calibration.Calibration_Points_in_Rows.Switches. Points with no row get the
    ''' same twelve names with empty text, so SETPOINT1 through RESETPASSED50 always exist. Rows
    ''' after the fiftieth are never read, and the reader is closed before returning.
    ''' </summary>
    Private Function GetStaticSwitchPoints(ByVal dbReader As System.Data.IDataReader) As ArrayList
        Dim arrayList As New ArrayList
        Dim recObj As RecordObj
        ' The resolutions are declared outside the loop. A row whose resolution column is null
        ' therefore reuses the previous row's value, or 0 on the first row.
        Dim iSetErrorResolution As Integer
        Dim iResetErrorResolution As Integer
        Dim iSetReadingResolution As Integer
        Dim iResetReadingResolution As Integer
        ' bSetPassed and bResetPassed are never assigned; they only supply the Boolean type for
        ' the pass-flag cells.
        Dim bSetPassed As Boolean
        Dim bResetPassed As Boolean
        ' Defaults to Value.UseAwayFromZeroRounding. A non-null ROUNDAWAYFROMZERO in a row
        ' replaces it for that row and every later row.
        Dim bRoundAwayFromZero As Boolean = Value.UseAwayFromZeroRounding
        Dim i As Integer

        ' Read is called once per iteration, so once the reader runs out every remaining iteration
        ' takes the Else branch. For example, 3 rows give real values for points 1 to 3 and blank
        ' cells for 4 to 50.
        For i = 1 To 50
            If dbReader.Read Then
                If Not IsDBNull(dbReader.Item("ROUNDAWAYFROMZERO")) Then bRoundAwayFromZero = CBool(dbReader.Item("ROUNDAWAYFROMZERO"))

                If dbReader.Item("SETRESOLUTION") IsNot DBNull.Value Then
                    iSetReadingResolution = CType(dbReader.Item("SETRESOLUTION"), Integer)
                End If
                If dbReader.Item("RESETRESOLUTION") IsNot DBNull.Value Then
                    iResetReadingResolution = CType(dbReader.Item("RESETRESOLUTION"), Integer)
                End If

                If dbReader.Item("SETERRORVALUERESOL") IsNot DBNull.Value Then
                    iSetErrorResolution = CType(dbReader.Item("SETERRORVALUERESOL"), Integer)
                End If
                If dbReader.Item("RESETERRORVALUERESOL") IsNot DBNull.Value Then
                    iResetErrorResolution = CType(dbReader.Item("RESETERRORVALUERESOL"), Integer)
                End If

                ' When SETVALUE is null but SETREADINGSTATUSCODE is set, SETPOINTn carries the
                ' text GetReadingStatus returns for that code instead of a number. With neither
                ' value nor status the cell is empty. The third argument is the String type, taken
                ' from i.ToString.
                If dbReader.Item("SETVALUE") Is DBNull.Value Then
                    If dbReader.Item("SETREADINGSTATUSCODE") Is DBNull.Value Then
                        recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETPOINT" & i, i.ToString.GetType, "", 1)
                    Else
                        recObj = New RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Switches", "SETPOINT" & i, i.ToString.GetType, _
                            GetReadingStatus(dbReader.Item("SETREADINGSTATUSCODE")), 1)
                    End If
                Else
                    ' Present readings are formatted with the set resolution from this or an
                    ' earlier row and the current rounding mode.
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "SETPOINT" & i, i.ToString.GetType, _
                        Value.FormatByResolution(CType(dbReader.Item("SETVALUE"), Double), iSetReadingResolution, bRoundAwayFromZero), 1)
                End If
                arrayList.Add(recObj)
                ' RESETPOINTn follows the SETPOINTn rules, using the reset value, reset status
                ' code and reset resolution.
                If dbReader.Item("RESETVALUE") Is DBNull.Value Then
                    If dbReader.Item("RESETREADINGSTATUSCODE") Is DBNull.Value Then
                        recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETPOINT" & i, i.ToString.GetType, "", 1)
                    Else
                        recObj = New RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Switches", "RESETPOINT" & i, i.ToString.GetType, _
                            GetReadingStatus(dbReader.Item("RESETREADINGSTATUSCODE")), 1)
                    End If
                Else
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "RESETPOINT" & i, i.ToString.GetType, _
                        Value.FormatByResolution(CType(dbReader.Item("RESETVALUE"), Double), iResetReadingResolution, bRoundAwayFromZero), 1)
                End If
                arrayList.Add(recObj)
                ' A null error with a status code present shows the ValueNotAvailable status text,
                ' not the row's own status code. Without a status the cell is empty.
                If dbReader.Item("SETERRORVALUE") Is DBNull.Value Then
                    If dbReader.Item("SETREADINGSTATUSCODE") IsNot DBNull.Value Then
                        recObj = New RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Switches", "SETERROR" & i, i.ToString.GetType, _
                            GetReadingStatus(Constants.ReadingStatuses.ValueNotAvailable), 1)
                    Else
                        recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETERROR" & i, i.ToString.GetType, "", 1)
                    End If
                Else
                    ' Errors use the error resolution, which is kept separately from the reading
                    ' resolution.
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "SETERROR" & i, i.ToString.GetType, _
                        Value.FormatByResolution(CType(dbReader.Item("SETERRORVALUE"), Double), iSetErrorResolution, bRoundAwayFromZero), 1)
                End If
                arrayList.Add(recObj)
                If dbReader.Item("RESETERRORVALUE") Is DBNull.Value Then
                    If dbReader.Item("RESETREADINGSTATUSCODE") IsNot DBNull.Value Then
                        recObj = New RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Switches", "RESETERROR" & i, i.ToString.GetType, _
                            GetReadingStatus(Constants.ReadingStatuses.ValueNotAvailable), 1)
                    Else
                        recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETERROR" & i, i.ToString.GetType, "", 1)
                    End If
                Else
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "RESETERROR" & i, i.ToString.GetType, _
                        Value.FormatByResolution(CType(dbReader.Item("RESETERRORVALUE"), Double), iResetErrorResolution, bRoundAwayFromZero), 1)
                End If
                arrayList.Add(recObj)

                ' Each uncertainty is parsed from its text into a Value with the row's rounding
                ' mode. Its Resolution is capped at 5 before Reading is written, so 7 becomes 5
                ' and 3 is left as is. A null uncertainty gives an empty cell whatever the status.
                If dbReader.Item("SETUNCERT") Is DBNull.Value Then
                    recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETUNCERTAINTY" & i, i.ToString.GetType, "", 1)
                Else
                    Dim v As New Value(CStr(dbReader.Item("SETUNCERT")), bRoundAwayFromZero)

                    If v.Resolution > 5 Then v.Resolution = 5
                    recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETUNCERTAINTY" & i, i.ToString.GetType, CStr(v.Reading), 1)
                End If
                arrayList.Add(recObj)
                If dbReader.Item("RESETUNCERT") Is DBNull.Value Then
                    recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETUNCERTAINTY" & i, i.ToString.GetType, "", 1)
                Else
                    Dim v As New Value(CStr(dbReader.Item("RESETUNCERT")), bRoundAwayFromZero)

                    If v.Resolution > 5 Then v.Resolution = 5
                    recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETUNCERTAINTY" & i, i.ToString.GetType, CStr(v.Reading), 1)
                End If
                arrayList.Add(recObj)

                ' Expanded uncertainties use the same parse and the same cap of 5.
                If dbReader.Item("SETEXPANDEDUNCERTAINTY") Is DBNull.Value Then
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "SETEXPANDEDUNCERTAINTY" & i, i.ToString.GetType, "", 1)
                Else
                    Dim v As New Value(CStr(dbReader.Item("SETEXPANDEDUNCERTAINTY")), bRoundAwayFromZero)

                    If v.Resolution > 5 Then v.Resolution = 5
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "SETEXPANDEDUNCERTAINTY" & i, i.ToString.GetType, CStr(v.Reading), 1)
                End If
                arrayList.Add(recObj)
                If dbReader.Item("RESETEXPANDEDUNCERTAINTY") Is DBNull.Value Then
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "RESETEXPANDEDUNCERTAINTY" & i, i.ToString.GetType, "", 1)
                Else
                    Dim v As New Value(CStr(dbReader.Item("RESETEXPANDEDUNCERTAINTY")), bRoundAwayFromZero)

                    If v.Resolution > 5 Then v.Resolution = 5
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "RESETEXPANDEDUNCERTAINTY" & i, i.ToString.GetType, CStr(v.Reading), 1)
                End If
                arrayList.Add(recObj)
                ' Agregado el reporte de errores absolutos
                If dbReader.Item("ABSOLUTESETERROR") Is DBNull.Value Then
                    ' El Set puede estar Pending y entonces mostraría el mensaje porque bSetPassed = False, así que se valida
                    ' un Status antes de llenarlo con el mensaje. Otro caso posible es que el Set/Reset esté N/A y esto se
                    ' reporta de la misma forma, pues aunque el Status es diferente de 0 siempre en esos casos, el Set o Reset
                    ' mueren en Pending y ya no alcanzan a cambiar su Status
                    If dbReader.Item("SETREADINGSTATUSCODE") IsNot DBNull.Value Then
                        recObj = New RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Switches", "ABSOLUTESETERROR" & i, i.ToString.GetType, _
                            GetReadingStatus(Constants.ReadingStatuses.ValueNotAvailable), 1)
                    Else
                        recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "ABSOLUTESETERROR" & i, i.ToString.GetType, "", 1)
                    End If
                Else
                    ' Absolute errors use the same error resolutions as SETERRORn and RESETERRORn.
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "ABSOLUTESETERROR" & i, i.ToString.GetType, _
                        Value.FormatByResolution(CType(dbReader.Item("ABSOLUTESETERROR"), Double), iSetErrorResolution, bRoundAwayFromZero), 1)
                End If
                arrayList.Add(recObj)
                If dbReader.Item("ABSOLUTERESETERROR") Is DBNull.Value Then
                    ' El Reset puede estar Pending y entonces mostraría el mensaje porque bResetPassed = False, así que se
                    ' valida un Status antes de llenarlo con el mensaje. Otro caso posible es que el Set/Reset esté N/A y esto
                    ' se reporta de la misma forma, pues aunque el Status es diferente de 0 siempre en esos casos, el Set o
                    ' Reset mueren en Pending y ya no alcanzan a cambiar su Status
                    If dbReader.Item("RESETREADINGSTATUSCODE") IsNot DBNull.Value Then
                        recObj = New RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Switches", "ABSOLUTERESETERROR" & i, i.ToString.GetType, _
                            GetReadingStatus(Constants.ReadingStatuses.ValueNotAvailable), 1)
                    Else
                        recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "ABSOLUTERESETERROR" & i, i.ToString.GetType, "", 1)
                    End If
                Else
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "ABSOLUTERESETERROR" & i, i.ToString.GetType, _
                        Value.FormatByResolution(CType(dbReader.Item("ABSOLUTERESETERROR"), Double), iResetErrorResolution, bRoundAwayFromZero), 1)
                End If
                arrayList.Add(recObj)

                ' A non-null pass flag is stored as a Boolean with the Boolean type. A null flag
                ' gives an empty cell typed as String.
                If dbReader.Item("SETPASSED") Is DBNull.Value Then
                    recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETPASSED" & i, i.ToString.GetType, "", 1)
                Else
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "SETPASSED" & i, bSetPassed.GetType, _
                        CBool(dbReader.Item("SETPASSED")), 1)
                End If
                arrayList.Add(recObj)

                If dbReader.Item("RESETPASSED") Is DBNull.Value Then
                    recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETPASSED" & i, i.ToString.GetType, "", 1)
                Else
                    recObj = New RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Switches", "RESETPASSED" & i, bResetPassed.GetType, _
                        CBool(dbReader.Item("RESETPASSED")), 1)
                End If
                arrayList.Add(recObj)
            Else
                ' These are placeholders for a point with no row. All are empty and typed as
                ' String, except the two pass flags, which keep the Boolean type with empty text.
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETPOINT" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETPOINT" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETERROR" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETERROR" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETUNCERTAINTY" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETUNCERTAINTY" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)
                ' Agregado el reporte de errores absolutos
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "ABSOLUTESETERROR" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "ABSOLUTERESETERROR" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)

                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETEXPANDEDUNCERTAINTY" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETEXPANDEDUNCERTAINTY" & i, i.ToString.GetType, "", 1)
                arrayList.Add(recObj)
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "SETPASSED" & i, bSetPassed.GetType, "", 1)
                arrayList.Add(recObj)
                recObj = New RecordObj("Calibration.Calibration_Points_in_Rows.Switches", "RESETPASSED" & i, bSetPassed.GetType, "", 1)
                arrayList.Add(recObj)
            End If
        Next
        ' Closing here means the caller must not use the reader afterwards, and any rows after the
        ' fiftieth are dropped.
        dbReader.Close()

        Return arrayList
    End Function


    ''' <summary>
    ''' Always appends ten variables in a fixed order. First come three item lists from the command
    ''' keyed by repeatCode under Calibration.Procedure. Next come three from the command keyed by
    ''' funcCode under Current.Procedure. Last come four totals under Calibration.Results.
    ''' GetCheckListNominalItemVariables closes both readers opened here.
    ''' </summary>
    Public Function GetCheckListVariables( _
            ByVal arrayList As ArrayList, ByVal dataConnection As IDataConnection, ByVal funcCode As Integer, _
            ByVal repeatCode As Integer) As ArrayList Implements IReportServices.GetCheckListVariables

        ' Each command is a class field shared across calls. It is re-bound to this call's
        ' connection and its parameter is overwritten before executing, so values from an earlier
        ' call do not carry over.
        cmdGetNominalHistoryCheckListItemsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        CType(cmdGetNominalHistoryCheckListItemsByRepeatCode.Parameters.Item("CODE"), System.Data.IDataParameter).Value = repeatCode
        arrayList = _
            GetCheckListNominalItemVariables( _
                arrayList, "Calibration.Procedure", cmdGetNominalHistoryCheckListItemsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult))
        cmdGetNominalCheckListItemsByFuncCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        CType(cmdGetNominalCheckListItemsByFuncCode.Parameters.Item("FUNCCODE"), System.Data.IDataParameter).Value = funcCode
        arrayList = _
            GetCheckListNominalItemVariables( _
                arrayList, "Current.Procedure", cmdGetNominalCheckListItemsByFuncCode.ExecuteReader(CommandBehavior.SingleResult))
        ' The totals are computed from the test points for repeatCode, not from the item lists
        ' gathered above.
        arrayList = GetCheckListTotalVariables(arrayList, "Calibration.Results", dataConnection, repeatCode)

        Return arrayList
    End Function


    ''' <summary>
    ''' Joins the ID and DESCRIPTION of every row into '; '-separated lists, and collects distinct,
    ''' non-empty GROUPNAME values the same way. The results are appended as CHECKLISTITEMIDS,
    ''' CHECKLISTITEMDESCRIPTIONS and CHECKLISTGROUPS under tableName. When _bCheckList is False,
    ''' the reader is not read and all three cells are empty strings.
    ''' </summary>
    Public Function GetCheckListNominalItemVariables( _
            ByVal arrayList As ArrayList, ByVal tableName As String, ByVal dbReader As System.Data.IDataReader _
            ) As ArrayList Implements IReportServices.GetCheckListNominalItemVariables

        Dim strIDs As String = ""
        Dim strDescriptions As String = ""
        Dim strGroups As String = ""

        Dim recordObject As RecordObj


        If _bCheckList Then
            While dbReader.Read
                strIDs = strIDs & dbReader.Item("ID").ToString & "; "
                strDescriptions = strDescriptions & dbReader.Item("DESCRIPTION").ToString & "; "
                Dim currentGroup As String = dbReader.Item("GROUPNAME").ToString
                ' The leading '; ' lets the first entry match and blocks partial matches. With
                ' strGroups 'A; AB; ', group 'B' finds no '; B; ' in '; A; AB; ' and is added,
                ' while a repeated 'AB' is found and skipped. IDs and descriptions are not
                ' de-duplicated.
                If currentGroup.Length > 0 AndAlso Not ("; " & strGroups).Contains("; " & currentGroup & "; ") Then
                    strGroups = strGroups & currentGroup & "; "
                End If
            End While

            ' Drops the final separator but keeps one trailing space. '1; 2; ' trims to '1; 2;' of
            ' length 5; its first 4 characters plus a space give '1; 2 '. Empty lists stay empty.
            If Not String.IsNullOrEmpty(strIDs) Then
                If strIDs.TrimEnd.EndsWith(";") Then
                    strIDs = strIDs.Substring(0, strIDs.TrimEnd.Length - 1) & " "
                End If
            End If
            If Not String.IsNullOrEmpty(strDescriptions) Then
                If strDescriptions.TrimEnd.EndsWith(";") Then
                    strDescriptions = strDescriptions.Substring(0, strDescriptions.TrimEnd.Length - 1) & " "
                End If
            End If
            If Not String.IsNullOrEmpty(strGroups) Then
                If strGroups.TrimEnd.EndsWith(";") Then
                    strGroups = strGroups.Substring(0, strGroups.TrimEnd.Length - 1) & " "
                End If
            End If
        End If

        recordObject = New RecordObj(tableName, "CHECKLISTITEMIDS", strIDs.GetType, strIDs, 1)
        arrayList.Add(recordObject)
        recordObject = New RecordObj(tableName, "CHECKLISTITEMDESCRIPTIONS", strDescriptions.GetType, strDescriptions, 1)
        arrayList.Add(recordObject)
        recordObject = New RecordObj(tableName, "CHECKLISTGROUPS", strGroups.GetType, strGroups, 1)
        arrayList.Add(recordObject)

        ' The reader is closed even when _bCheckList is False and it was never read, so callers
        ' never close it themselves.
        If Not dbReader Is Nothing Then
            dbReader.Close()
        End If

        Return arrayList
    End Function


    ''' <summary>
    ''' Counts checklist outcomes over the codes GetTestPointCodes returns for repeatCode, then
    ''' appends four Integer totals under tableName, each created with varCount. Only the first row
    ''' per code is read, so each code adds at most one. Statuses other than Passed, Failed and
    ''' Skipped count toward the total only; rows Passed, Failed and one other give 3, 1, 1 and 0. A
    ''' code with no rows adds nothing.
    ''' </summary>
    Public Function GetCheckListTotalVariables( _
            ByVal arrayList As ArrayList, ByVal tableName As String, ByVal dataConnection As IDataConnection, ByVal repeatCode As Integer, _
            Optional ByVal varCount As Integer = 1 _
            ) As ArrayList Implements IReportServices.GetCheckListTotalVariables

        Dim nbrOfItems As Integer = 0
        Dim nbrOfItemsPassed As Integer = 0
        Dim nbrOfItemsFailed As Integer = 0
        Dim nbrOfItemsSkipped As Integer = 0

        Dim alTestPointCodes As ArrayList
        Dim recordObject As RecordObj

        If _bCheckList Then
            alTestPointCodes = GetTestPointCodes(dataConnection, repeatCode)

            For Each testPointCode As Integer In alTestPointCodes
                Dim currentStatus As Constants.CheckStatus
                cmdGetCheckListItemsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)

                CType(cmdGetCheckListItemsByCode.Parameters.Item("CODE"), System.Data.IDataParameter).Value = testPointCode
                ' Each code opens its own reader, which is closed before the next iteration
                ' starts.
                Dim dbReader As System.Data.IDataReader = cmdGetCheckListItemsByCode.ExecuteReader(CommandBehavior.SingleResult)
                If dbReader.Read Then
                    nbrOfItems += 1
                    currentStatus = CType(dbReader.Item("STATUSCODE"), Constants.CheckStatus)
                    If currentStatus = Constants.CheckStatus.Passed Then
                        nbrOfItemsPassed += 1
                    ElseIf currentStatus = Constants.CheckStatus.Failed Then
                        nbrOfItemsFailed += 1
                    ElseIf currentStatus = Constants.CheckStatus.Skipped Then
                        nbrOfItemsSkipped += 1
                    End If
                End If
                If dbReader IsNot Nothing Then dbReader.Close()
            Next

            recordObject = New RecordObj(tableName, "CHECKLISTITEMSTOTAL", nbrOfItems.GetType, nbrOfItems, varCount)
            arrayList.Add(recordObject)
            recordObject = New RecordObj(tableName, "CHECKLISTITEMSTOTALPASSED", nbrOfItems.GetType, nbrOfItemsPassed, varCount)
            arrayList.Add(recordObject)
            recordObject = New RecordObj(tableName, "CHECKLISTITEMSTOTALFAILED", nbrOfItems.GetType, nbrOfItemsFailed, varCount)
            arrayList.Add(recordObject)
            recordObject = New RecordObj(tableName, "CHECKLISTITEMSTOTALSKIPPED", nbrOfItems.GetType, nbrOfItemsSkipped, varCount)
            arrayList.Add(recordObject)
        Else
            ' With checklists off, the same four names are still appended, with empty text and the
            ' Integer type.
            Dim recordObj As New RecordObj(tableName, "CHECKLISTITEMSTOTAL", nbrOfItems.GetType, "", varCount)
            arrayList.Add(recordObj)
            recordObj = New RecordObj(tableName, "CHECKLISTITEMSTOTALPASSED", nbrOfItemsPassed.GetType, "", varCount)
            arrayList.Add(recordObj)
            recordObj = New RecordObj(tableName, "CHECKLISTITEMSTOTALFAILED", nbrOfItemsFailed.GetType, "", varCount)
            arrayList.Add(recordObj)
            recordObj = New RecordObj(tableName, "CHECKLISTITEMSTOTALSKIPPED", nbrOfItemsSkipped.GetType, "", varCount)
            arrayList.Add(recordObj)
        End If

        Return arrayList
    End Function

    ''' <summary>
    ''' Builds a readable plant path by looking up the tag of each code in the stored dot-separated
    ''' path. For '1.12.40' with separator ' / ', the result is the three tags, each followed by ' /
    ''' ', including a trailing one. Empty or non-numeric segments, such as those left by a leading
    ''' or doubled dot, are skipped. A null or missing path gives an empty string.
    ''' </summary>
    Public Function GetFriendlyPathForPlant _
            (ByVal plantCode As Integer, ByVal sSeparator As String, ByVal connection As System.Data.IDbConnection _
            ) As String Implements IReportServices.GetFriendlyPathForPlant

        ' Obtiene la ruta de la planta
        cmdGetPathForPlant.TalbedexDbSetDbInfo(connection, Nothing)
        CType(cmdGetPathForPlant.Parameters.Item("CODE"), System.Data.IDataParameter).Value = plantCode
        Dim sPath As Object = cmdGetPathForPlant.ExecuteScalar()

        ' Si se obtuvo informacion, se crea un array con cada potencial Tag
        If Not sPath Is Nothing AndAlso Not sPath Is DBNull.Value Then
            Dim sb As New System.Text.StringBuilder
            Dim arrPath() As String
            arrPath = sPath.ToString.Split("."c)

            ' Con cada item del array, se verifica si es numerico, y entonces
            ' se obtiene el tag y se agrega a la ruta usando un separador
            cmdGetPlantTag.TalbedexDbSetDbInfo(connection, Nothing)
            ' The tag command is bound once before the loop; only its CODE parameter changes per
            ' segment.
            For Each sItem As String In arrPath
                If Len(sItem) > 0 AndAlso IsNumeric(sItem) Then
                    CType(cmdGetPlantTag.Parameters("CODE"), System.Data.IDataParameter).Value = CInt(sItem)
                    ' If a code has no tag, nothing is appended for it, but the separator still
                    ' is, so the output keeps one slot per numeric code.
                    sb.Append(cmdGetPlantTag.ExecuteScalar)
                    sb.Append(sSeparator)
                End If
            Next

            GetFriendlyPathForPlant = sb.ToString
        Else
            GetFriendlyPathForPlant = ""
        End If
    End Function


    ''' <summary>
    ''' Works like GetFriendlyPathForPlant and shares its path lookup, but fetches each code's
    ''' description instead of its tag. The result likewise ends with the separator and is empty
    ''' when the plant has no path.
    ''' </summary>
    Public Function GetFriendlyDescriptionForPlant _
            (ByVal plantCode As Integer, ByVal sSeparator As String, ByVal connection As System.Data.IDbConnection _
            ) As String Implements IReportServices.GetFriendlyDescriptionForPlant

        ' Obtiene la ruta de la planta
        cmdGetPathForPlant.TalbedexDbSetDbInfo(connection, Nothing)
        CType(cmdGetPathForPlant.Parameters.Item("CODE"), System.Data.IDataParameter).Value = plantCode
        Dim sPath As Object = cmdGetPathForPlant.ExecuteScalar()

        ' Si se obtuvo informacion, se crea un array con cada potencial Tag
        If Not sPath Is Nothing AndAlso Not sPath Is DBNull.Value Then
            Dim sb As New System.Text.StringBuilder
            Dim arrPath() As String
            arrPath = sPath.ToString.Split("."c)

            ' Con cada item del array, se verifica si es numerico, y entonces
            ' se obtiene la descripcion y se agrega a la ruta usando un separador
            cmdGetPlantDescription.TalbedexDbSetDbInfo(connection, Nothing)
            For Each sItem As String In arrPath
                If Len(sItem) > 0 AndAlso IsNumeric(sItem) Then
                    CType(cmdGetPlantDescription.Parameters("CODE"), System.Data.IDataParameter).Value = CInt(sItem)
                    ' A code with no description still gets its separator, which keeps the
                    ' positions aligned with the path codes.
                    sb.Append(cmdGetPlantDescription.ExecuteScalar)
                    sb.Append(sSeparator)
                End If
            Next

            GetFriendlyDescriptionForPlant = sb.ToString
        Else
            GetFriendlyDescriptionForPlant = ""
        End If
    End Function
End Class
