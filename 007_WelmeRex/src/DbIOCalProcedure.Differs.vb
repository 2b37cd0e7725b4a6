Imports ValtaRa

Partial Public Class DbIOCalProcedure
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Compares the instrument data of the procedure stored in ELVILIX with the data that came with
    ''' a result, and returns one audit row per difference: the position data (table POSITION), the
    ''' device data (DEVICE), the function (FUNC), its input, output and supply I/O blocks (ENTITY)
    ''' and, when both sides are checklist procedures, the checklist (CALPROCEDURE). The object
    ''' reference of every row starts with the position ID, or the device ID when there is none.
    ''' </summary>
    Public Function InstrumentDiffers(ByVal saveSource As ValtaRa.Constants.SaveSources, ByVal CMXinstrument As CalnProcedure,
                                      ByVal resultInstrument As CalnProcedure, ByVal connection As System.Data.IDbConnection,
                                      ByVal transaction As System.Data.IDbTransaction) As ArrayList
        ' CreateLogRow adds a row to this list only when the normalized values differ.
        ' IOBlockDiffers and CheckListsDiffers append to this same list.
        Dim logRows As New ArrayList
        Dim cmxFunc As InstrumentFunction = CMXinstrument.InstruFunction
        Dim resFunc As InstrumentFunction = resultInstrument.InstruFunction
        ' Example: an empty PositionID with DeviceID "D1" gives "D1". If both IDs are empty, the
        ' function references below start with "/".
        Dim posDevID As String = If(String.IsNullOrEmpty(cmxFunc.PositionID), cmxFunc.DeviceID, cmxFunc.PositionID)

        ' Only the ELVILIX side's position ID decides this section. The result's own position ID
        ' is never compared, so the result values are checked even when the result has no
        ' position.
        If Not String.IsNullOrEmpty(cmxFunc.PositionID) Then
            CreateLogRow(logRows, "NAME", "POSITION", "POSITION", cmxFunc.PositionID, cmxFunc.PositionName, resFunc.PositionName)
            CompareUserFields(logRows, "POSITION", cmxFunc.PositionID,
                              New String() {cmxFunc.PositionUFText1, cmxFunc.PositionUFText2, cmxFunc.PositionUFText3, cmxFunc.PositionUFText4, cmxFunc.PositionUFText5},
                              New String() {resFunc.PositionUFText1, resFunc.PositionUFText2, resFunc.PositionUFText3, resFunc.PositionUFText4, resFunc.PositionUFText5},
                              New Boolean() {cmxFunc.PositionUFCheck1, cmxFunc.PositionUFCheck2, cmxFunc.PositionUFCheck3, cmxFunc.PositionUFCheck4, cmxFunc.PositionUFCheck5},
                              New Boolean() {resFunc.PositionUFCheck1, resFunc.PositionUFCheck2, resFunc.PositionUFCheck3, resFunc.PositionUFCheck4, resFunc.PositionUFCheck5})
        End If

        ' This runs independently of the position section, so a function with both IDs gets both
        ' position and device rows.
        If Not String.IsNullOrEmpty(cmxFunc.DeviceID) Then
            CreateLogRow(logRows, "SERNO", "DEVICE", "DEVICE", cmxFunc.DeviceID, cmxFunc.DeviceSerialNumber, resFunc.DeviceSerialNumber)
            CreateLogRow(logRows, "MODELCODE", "DEVICE", "DEVICE", cmxFunc.DeviceID, cmxFunc.DeviceModel, resFunc.DeviceModel)
            CreateLogRow(logRows, "MANUFACTURER", "DEVICE", "DEVICE", cmxFunc.DeviceID, cmxFunc.DeviceModelManufacturer, resFunc.DeviceModelManufacturer)
            CompareUserFields(logRows, "DEVICE", cmxFunc.DeviceID,
                              New String() {cmxFunc.DeviceUFText1, cmxFunc.DeviceUFText2, cmxFunc.DeviceUFText3, cmxFunc.DeviceUFText4, cmxFunc.DeviceUFText5},
                              New String() {resFunc.DeviceUFText1, resFunc.DeviceUFText2, resFunc.DeviceUFText3, resFunc.DeviceUFText4, resFunc.DeviceUFText5},
                              New Boolean() {cmxFunc.DeviceUFCheck1, cmxFunc.DeviceUFCheck2, cmxFunc.DeviceUFCheck3, cmxFunc.DeviceUFCheck4, cmxFunc.DeviceUFCheck5},
                              New Boolean() {resFunc.DeviceUFCheck1, resFunc.DeviceUFCheck2, resFunc.DeviceUFCheck3, resFunc.DeviceUFCheck4, resFunc.DeviceUFCheck5})
        End If

        ' The reference is built from the ELVILIX function name. Example: posDevID "P7" and name
        ' "F1" give "P7/F1", so a renamed function is logged under its old name.
        CreateLogRow(logRows, "NAME", "FUNC", "FUNC", posDevID & "/" & cmxFunc.Name, cmxFunc.Name, resFunc.Name)
        ' The channel numbers are compared as strings, so CreateLogRow's rule applies: a "NaN" on
        ' one side equals an empty value on the other.
        CreateLogRow(logRows, "CHANNELNUMBER", "FUNC", "FUNC", posDevID & "/" & cmxFunc.Name, cmxFunc.ChannelNumber.ToString, resFunc.ChannelNumber.ToString)

        ' The blocks are paired by slot: input with input, output with output, supply with supply.
        ' These calls can write ELVILIX values into resFunc's blocks, such as the port or trigger
        ' level, so resultInstrument is changed when this method returns.
        IOBlockDiffers(saveSource, cmxFunc.Input, resFunc.Input, logRows, CMXinstrument, posDevID, connection, transaction)
        IOBlockDiffers(saveSource, cmxFunc.Output, resFunc.Output, logRows, CMXinstrument, posDevID, connection, transaction)
        IOBlockDiffers(saveSource, cmxFunc.Supply, resFunc.Supply, logRows, CMXinstrument, posDevID, connection, transaction)

        ' If only one side is a checklist procedure, the checklist is neither compared nor logged.
        If TypeOf CMXinstrument Is CalnProcedureCheckList AndAlso TypeOf resultInstrument Is CalnProcedureCheckList Then
            CheckListsDiffers(CType(CMXinstrument, CalnProcedureCheckList).CheckListGroups,
                              CType(resultInstrument, CalnProcedureCheckList).CheckListGroups, CMXinstrument, posDevID, logRows)
        End If

        ' The rows come in call order: position, device, function, input, output and supply
        ' blocks, then the checklist.
        Return logRows
    End Function

    ''' <summary>One row per user-defined text (UFTEXT1..5) and check (UFBOOLEAN1..5) that differs.</summary>
    Private Sub CompareUserFields(ByVal logRows As ArrayList, ByVal table As String, ByVal objRef As String,
                                  ByVal cmxTexts As String(), ByVal resultTexts As String(),
                                  ByVal cmxChecks As Boolean(), ByVal resultChecks As Boolean())
        ' The loop reads indexes 0 to 4, so each of the four arrays needs at least five elements.
        ' A shorter array throws IndexOutOfRangeException.
        For i As Integer = 0 To 4
            CreateLogRow(logRows, "UFTEXT" & (i + 1), table, table, objRef, cmxTexts(i), resultTexts(i))
            ' The checks are compared by their "True"/"False" text, so a row appears only when the
            ' two values differ.
            CreateLogRow(logRows, "UFBOOLEAN" & (i + 1), table, table, objRef, cmxChecks(i).ToString, resultChecks(i).ToString)
        Next
    End Sub

End Class
