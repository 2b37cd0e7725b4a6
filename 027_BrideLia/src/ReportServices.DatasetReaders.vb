' Turns data readers into flat lists of BxData.RecordObj entries for report data. Each entry
' carries a table name, field name, field type, value and a count. Entity rows become
' role-prefixed fields, document names become one joined field, and system facts become four
' System fields. Calibration rows become a fixed grid of 50 points plus two summary uncertainty
' fields. Every method that takes a reader closes it before returning, so each reader serves
' exactly one call. GetDocumentLinks instead builds and runs its own query on the given connection
' and transaction.
#Region " Imports "

Option Strict On
Option Explicit On

Imports System.Text
Imports System.Xml

Imports CytaTor
Imports QualeRiaCS

Imports ValleRo
Imports ValtaRa
Imports WelmeRex
Imports FensaVik
Imports SelsaRel
Imports ElreTix

#End Region

#Region " Constants "

#End Region

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements IReportServices

#Region " Shared Private, Private and Protected Methods "

    ''' <summary>
    ''' Appends each qualifying item of sListArray to sList and returns the result. An empty array
    ''' returns sList unchanged. The condition uses And/Or, which do not short-circuit, so every
    ''' part is evaluated for each item.
    ''' </summary>
    Private Shared Function MakeListFromArray(ByVal sListArray As ArrayList, ByVal sList As String, Optional ByVal bShowAll As Boolean = False) As String
        Dim c As String

        If sListArray.Count > 0 Then
            For Each c In sListArray
                ' An empty item, or one already in sList as a whole entry, is skipped unless
                ' bShowAll is set. Example: sList "A" and items {"A", "B"} give "A; B". With
                ' bShowAll they give "A; A; B". "M1" after "M1 : 42" is still added.
                If ((bShowAll = False And c <> "" And InStr("; " & sList & "; ", "; " & c & "; ") = 0) Or bShowAll) Then
                    ' The separator goes in only when text is already present, so an empty sList
                    ' with items {"A", "B"} gives "A; B" with no leading "; ".
                    If sList.Length > 0 Then sList += "; "
                    sList += c
                End If
            Next c
        End If

        Return sList

    End Function

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Reports whether the reader has at least one row by reading it once. The reader is closed on
    ''' both paths, so the caller can no longer read that row or any later one.
    ''' </summary>
    Private Shared Function TestIfDataExist(ByVal dbReader As Data.IDataReader) As Boolean
        If dbReader.Read() Then
            dbReader.Close()
            Return True
        Else
            dbReader.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Flattens entity rows into one RecordObj per non-excluded column per row. Each field name is
    ''' prefixed by the row's role, for example "IN_", "OUT_" or "SUPPLY_". The last constructor
    ''' argument is the number of columns kept, and it is the same for every record. Exclusion uses
    ''' ArrayList.Contains, which is an exact, case-sensitive string match on the column name. The
    ''' reader is closed at the end in all branches.
    ''' </summary>
    Private Shared Function ReadEntityFieldsFromDataset(ByVal TableName As String, ByVal dbReader As Data.IDataReader, ByVal bDummy As Boolean, ByVal excludeArray As ArrayList) As ArrayList

        Dim fieldCounter As Integer = 0
        Dim usedFieldCount As Integer
        Dim dataObjectRecords As New ArrayList
        Dim headerString As String = Nothing
        Dim supplyFound As Boolean = False

        ' With at least one row the real values are used. With no rows the Else branch emits blank
        ' IN_, OUT_ and SUPPLY_ sets, whatever bDummy says.
        If dbReader.Read Then

            Do
                ' Rows with a null ENTITYROLECODE are skipped entirely. A code matching no listed
                ' role falls into the empty Case Else. headerString then keeps the prefix of the
                ' previous row, or stays Nothing on the first row, which leaves the bare column
                ' name.
                If IsDBNull(dbReader("ENTITYROLECODE")) = False Then
                    Select Case CInt(dbReader("ENTITYROLECODE"))
                        Case ValtaRa.Constants.EntityRoles.Input
                            headerString = "IN_"
                        Case ValtaRa.Constants.EntityRoles.Output
                            headerString = "OUT_"
                        Case ValtaRa.Constants.EntityRoles.Supply
                            headerString = "SUPPLY_"
                            supplyFound = True
                        Case Else

                    End Select

                    ' Counts kept columns before building records so each record can carry that
                    ' total. Example: columns A, B, C with excludeArray {"B"} give usedFieldCount
                    ' 2 and records IN_A and IN_C.
                    fieldCounter = 0

                    usedFieldCount = 0

                    Do While fieldCounter < dbReader.FieldCount

                        If excludeArray.Contains(dbReader.GetName(fieldCounter)) = False Then usedFieldCount += 1

                        fieldCounter += 1
                    Loop

                    fieldCounter = 0

                    ' Second pass over the same columns builds the records. It uses the row's own
                    ' field type and raw value, which can be DBNull.
                    Do While fieldCounter < dbReader.FieldCount

                        If excludeArray.Contains(dbReader.GetName(fieldCounter)) = False Then

                            Dim myRecordObj As New BxData.RecordObj( _
                                TableName, _
                                headerString + dbReader.GetName(fieldCounter), _
                                dbReader.GetFieldType(fieldCounter), _
                                dbReader.GetValue(fieldCounter), _
                                usedFieldCount _
                            )

                            dataObjectRecords.Add(myRecordObj)

                        End If

                        fieldCounter += 1

                    Loop

                End If

            Loop While dbReader.Read

            ' add dummy record if no supply found
            If bDummy = True And supplyFound = False Then

                fieldCounter = 0

                usedFieldCount = 0

                Do While fieldCounter < dbReader.FieldCount

                    If excludeArray.Contains(dbReader.GetName(fieldCounter)) = False Then usedFieldCount += 1

                    fieldCounter += 1
                Loop

                fieldCounter = 0

                Do While fieldCounter < dbReader.FieldCount

                    If excludeArray.Contains(dbReader.GetName(fieldCounter)) = False Then

                        Dim dummyValue As Object = ""
                        Dim myRecordObj As New BxData.RecordObj( _
                            TableName, _
                            "SUPPLY_" + dbReader.GetName(fieldCounter), _
                            dbReader.GetFieldType(fieldCounter), _
                            dummyValue, _
                            usedFieldCount _
                        )

                        dataObjectRecords.Add(myRecordObj)

                    End If

                    fieldCounter += 1

                Loop
            End If

        Else

            ' No rows at all: three passes with i = 1, 2, 3 give the same kept columns under the
            ' IN_, OUT_ and SUPPLY_ prefixes, each with an empty string value. Example: two kept
            ' columns yield six records.
            For i As Integer = 1 To 3

                Select Case i
                    Case 1
                        headerString = "IN_"
                    Case 2
                        headerString = "OUT_"
                    Case 3
                        headerString = "SUPPLY_"
                End Select

                fieldCounter = 0

                usedFieldCount = 0

                Do While fieldCounter < dbReader.FieldCount

                    If excludeArray.Contains(dbReader.GetName(fieldCounter)) = False Then usedFieldCount += 1

                    fieldCounter += 1
                Loop

                fieldCounter = 0

                Do While fieldCounter < dbReader.FieldCount

                    If excludeArray.Contains(dbReader.GetName(fieldCounter)) = False Then

                        Dim dummyValue As Object = ""
                        Dim myRecordObj As New BxData.RecordObj( _
                            TableName, _
                            headerString + dbReader.GetName(fieldCounter), _
                            dbReader.GetFieldType(fieldCounter), _
                            dummyValue, _
                            usedFieldCount _
                        )

                        dataObjectRecords.Add(myRecordObj)

                    End If

                    fieldCounter += 1

                Loop

            Next
        End If

        dbReader.Close()
        Return dataObjectRecords
    End Function

    ''' <summary>
    ''' Convenience overload that stores the result under the field name "DOCUMENTLINKXML".
    ''' </summary>
    Private Function GetDocumentLinks( _
            ByVal parentCode As Integer, _
            ByVal parentTypeCode As ValtaRa.Constants.ParentTypes, _
            ByVal tableName As String, _
            ByVal dataConnection As ValleRo.IDataConnection _
        ) As ArrayList
        Return GetDocumentLinks( _
                parentCode, _
                parentTypeCode, _
                tableName, _
                "DOCUMENTLINKXML", _
                dataConnection)
    End Function

    ''' <summary>
    ''' Always returns a list holding exactly one String RecordObj with count 1. Its value is every
    ''' non-null NAME from DOCUMENTS for the given parent, each followed by "; ". Example: names
    ''' a.pdf and b.pdf give "a.pdf; b.pdf; ", trailing separator included.
    ''' </summary>
    Private Function GetDocumentLinks( _
            ByVal parentCode As Integer, _
            ByVal parentTypeCode As ValtaRa.Constants.ParentTypes, _
            ByVal tableName As String, _
            ByVal fieldName As String, _
            ByVal dataConnection As ValleRo.IDataConnection _
        ) As ArrayList

        ' runs a select statement to fill in documentsXML
        Dim sSelect As New StringBuilder
        Dim dbCommand As CytaTor.TalbedexDbCommand
        Dim dbReader As Data.IDataReader
        Dim documentsXML As String = ""

        ' first, select doc paths from documents table
        If parentCode <> 0 Then
            With sSelect
                .Append("SELECT NAME ")
                .Append("FROM DOCUMENTS ")
                .Append("WHERE PARENTCODE = ")
                .Append(parentCode)
                .Append(" AND PARENTTYPECODE = ")
                ' The enum is written as its integer value so the text matches a numeric
                ' PARENTTYPECODE column.
                .Append(CInt(parentTypeCode))
            End With

            ' initialize db Command
            dbCommand = New CytaTor.TalbedexDbCommand(sSelect.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            'now read the stuff to document XML which will later be stored
            dbReader = dbCommand.ExecuteReader(Data.CommandBehavior.SingleResult)

            Do While dbReader.Read
                If IsDBNull(dbReader("NAME")) = False Then

                    documentsXML += dbReader("NAME").ToString + "; "
                End If
            Loop

            ' The reader is closed only if still open, then it and the command are disposed before
            ' the record is built.
            If dbReader.IsClosed = False Then
                dbReader.Close()
            End If

            dbReader.Dispose()
            dbCommand.Dispose()

        End If

        Dim returnArray As ArrayList = New ArrayList
        Dim myRecordObj As New BxData.RecordObj( _
                    tableName, _
                    fieldName, _
                    documentsXML.GetType, _
                    documentsXML, _
                    1 _
                )
        returnArray.Add(myRecordObj)

        Return returnArray

    End Function

    ''' <summary>
    ''' Collects the trimmed, non-null FIELDNAME values in row order, duplicates kept. Trimming
    ''' matters wherever the list is compared by exact match, as excludeArray is in
    ''' ReadEntityFieldsFromDataset. The reader is closed and disposed here.
    ''' </summary>
    Private Shared Function ReadExcludeVars(ByVal dbReader As Data.IDataReader) As ArrayList

        Dim sFieldName As String
        Dim arrayString As New ArrayList

        Do While dbReader.Read

            If IsDBNull(dbReader("FIELDNAME")) = False Then

                sFieldName = CStr(dbReader("FIELDNAME"))
                arrayString.Add(Trim(sFieldName))
            End If
        Loop

        dbReader.Close()

        If dbReader.IsClosed Then
            dbReader.Dispose()
        End If

        Return arrayString

    End Function


#End Region

#Region " System void "
    ''' <summary>
    ''' Fills the SystemData ArrayList with system data values such as
    ''' OS and ELVILIX versions, computer name, and logged in user.
    ''' </summary>
    ''' <param name="uId">The ID of the logged in user.</param>
    ''' <returns></returns>
    Public Shared Function ReadSystemData(ByVal uId As String) As ArrayList

        ' Filled in a fixed order: ELVILIXVersion, OperatingSystemVersion, UserID, ComputerName.
        ' Every record goes under table "System" with count 1.
        Dim SystemData As New ArrayList

        Try

            Dim objOS As OperatingSystem = Environment.OSVersion
            ' Application.ProductVersion is the version of the running Windows Forms
            ' application, reported as ELVILIXVersion.
            Dim sELVILIXVersion As String = System.Windows.Forms.Application.ProductVersion
            ' OperatingSystem.ToString gives the platform name together with its version number as
            ' one string.
            Dim sOSVersion As String = objOS.ToString
            ' If uId is Nothing, the later sUserID.GetType call throws, and the Catch block passes
            ' the exception on, so no list is returned.
            Dim sUserID As String = uId
            Dim sComputerName As String = Environment.MachineName

            Dim myRecordObj As New BxData.RecordObj( _
                                "System", _
                                "ELVILIXVersion", _
                                sELVILIXVersion.GetType, _
                                sELVILIXVersion.ToString, _
                                1 _
                            )
            SystemData.Add(myRecordObj)


            myRecordObj = New BxData.RecordObj( _
                                "System", _
                                "OperatingSystemVersion", _
                                sOSVersion.GetType, _
                                sOSVersion.ToString, _
                                1 _
                            )
            SystemData.Add(myRecordObj)

            myRecordObj = New BxData.RecordObj( _
                                "System", _
                                "UserID", _
                                sUserID.GetType, _
                                sUserID.ToString, _
                                1 _
                            )
            SystemData.Add(myRecordObj)

            myRecordObj = New BxData.RecordObj( _
                                "System", _
                                "ComputerName", _
                                sComputerName.GetType, _
                                sComputerName.ToString, _
                                1 _
                            )
            SystemData.Add(myRecordObj)

        Catch ex As Exception

            Throw ex

        End Try

        Return SystemData

    End Function
#End Region

#Region " Calibrations "

    ''' <summary>
    ''' Produces exactly 50 points with 8 records each, 400 in total, whatever the row count. Reader
    ''' row k becomes point k, so the caller's query order fixes the point numbering. Rows after the
    ''' 50th are never read, and points without a row get all-blank records. Example: for point 3
    ''' the names run INPUT3, OUTPUT3, ERROR3, INPUTUNCERTAINTY3, OUTPUTUNCERTAINTY3,
    ''' EXPANDEDUNCERTAINTY3, ABSOLUTEERROR3 and POINTPASSED3. Point.ToString.GetType is simply
    ''' String.
    ''' </summary>
    Private Function GetStaticScalePoints(ByVal dbReader As Data.IDataReader) As ArrayList
        Dim liReturnArray As New ArrayList
        Dim myRecordObj As BxData.RecordObj

        ' Declared outside the loop and never reset. A row with a null INPUTRESOLUTION or
        ' OUTPUTRESOLUTION therefore reuses the previous row's value, or 0 on the first row.
        Dim iInputResolution, iOutputResolution As Integer
        Dim bIsPointPassed As Boolean = False

        ' Starts from the global Value setting. A non-null ROUNDAWAYFROMZERO on any row replaces
        ' it for that row and all later rows.
        Dim roundAwayFromZero As Boolean = Value.UseAwayFromZeroRounding

        For Point As Integer = 1 To 50


            If dbReader.Read Then

                If IsDBNull(dbReader("ROUNDAWAYFROMZERO")) = False Then roundAwayFromZero = CBool(dbReader("ROUNDAWAYFROMZERO"))

                ' Unlike the input and output resolutions, this one is reset to 0 on every row. A
                ' null ERRORVALUERESOL formats ERROR and ABSOLUTEERROR with resolution 0.
                Dim iErrorValueResolution As Integer = 0

                If IsDBNull(dbReader("INPUTRESOLUTION")) = False Then iInputResolution = CInt(dbReader("INPUTRESOLUTION"))
                If IsDBNull(dbReader("OUTPUTRESOLUTION")) = False Then iOutputResolution = CInt(dbReader("OUTPUTRESOLUTION"))
                If IsDBNull(dbReader("ERRORVALUERESOL")) = False Then iErrorValueResolution = CInt(dbReader("ERRORVALUERESOL"))

                ''INPUT value

                If dbReader("INPUT") Is DBNull.Value Then

                    If dbReader("INPUTREADINGSTATUSCODE") Is DBNull.Value Then

                        myRecordObj = New BxData.RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                            "INPUT" + Point.ToString, Point.ToString.GetType, _
                            "", _
                            1 _
                        )

                    Else
                        myRecordObj = New BxData.RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                            "INPUT" + Point.ToString, Point.ToString.GetType, _
                            GetReadingStatus(CType(CInt(dbReader("INPUTREADINGSTATUSCODE")), ValtaRa.Constants.ReadingStatuses)), _
                            1 _
                        )
                    End If
                Else

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "INPUT" + Point.ToString, Point.ToString.GetType, _
                        Value.FormatByResolution(CDbl(dbReader("INPUT")), iInputResolution, roundAwayFromZero), _
                        1 _
                    )
                End If

                liReturnArray.Add(myRecordObj)


                ''OUTPUT value

                If dbReader("OUTPUT") Is DBNull.Value Then

                    If dbReader("OUTPUTREADINGSTATUSCODE") Is DBNull.Value Then

                        myRecordObj = New BxData.RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                            "OUTPUT" + Point.ToString, Point.ToString.GetType, _
                            "", _
                            1 _
                        )
                    Else
                        myRecordObj = New BxData.RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                            "OUTPUT" + Point.ToString, Point.ToString.GetType, _
                            GetReadingStatus(CType(CInt(dbReader("OUTPUTREADINGSTATUSCODE")), ValtaRa.Constants.ReadingStatuses)), _
                            1 _
                        )
                    End If

                Else

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "OUTPUT" + Point.ToString, Point.ToString.GetType, _
                        Value.FormatByResolution(CDbl(dbReader("OUTPUT")), iOutputResolution, roundAwayFromZero), _
                        1 _
                    )
                End If

                liReturnArray.Add(myRecordObj)

                ''ERROR

                If dbReader("ERRORVALUE") Is DBNull.Value Then

                    If (dbReader("INPUTREADINGSTATUSCODE") Is DBNull.Value = False) Or _
                        (dbReader("OUTPUTREADINGSTATUSCODE") Is DBNull.Value = False) Then

                        myRecordObj = New BxData.RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                            "ERROR" + Point.ToString, Point.ToString.GetType, _
                            GetReadingStatus(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable), _
                            1 _
                        )

                    Else

                        myRecordObj = New BxData.RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                            "ERROR" + Point.ToString, Point.ToString.GetType, _
                            "", _
                            1 _
                        )

                    End If
                Else

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "ERROR" + Point.ToString, Point.ToString.GetType, _
                        Value.FormatByResolution(CDbl(dbReader("ERRORVALUE")), iErrorValueResolution, roundAwayFromZero), _
                        1 _
                    )
                End If

                liReturnArray.Add(myRecordObj)


                ''INPUT uncertainty

                If dbReader("IUNCERT") Is DBNull.Value Then

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "INPUTUNCERTAINTY" + Point.ToString, Point.ToString.GetType, _
                        "", _
                        1 _
                    )

                Else
                    ' Uncertainty is parsed from its text form into a Value. Its Resolution is
                    ' capped at 7 for input and output uncertainty, and at 5 for expanded
                    ' uncertainty below, before Reading is taken.
                    Dim InputUncertainty As Value = New Value(CStr(dbReader("IUNCERT")), roundAwayFromZero)
                    If InputUncertainty.Resolution > 7 Then
                        InputUncertainty.Resolution = 7
                    End If

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "INPUTUNCERTAINTY" + Point.ToString, Point.ToString.GetType, _
                        CStr(InputUncertainty.Reading), _
                        1 _
                    )
                End If

                liReturnArray.Add(myRecordObj)


                ''OUTPUT uncertainty

                If dbReader("OUNCERT") Is DBNull.Value Then

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "OUTPUTUNCERTAINTY" + Point.ToString, Point.ToString.GetType, _
                        "", _
                        1 _
                    )

                Else
                    Dim OutputUncertainty As Value = New Value(CStr(dbReader("OUNCERT")), roundAwayFromZero)
                    If OutputUncertainty.Resolution > 7 Then
                        OutputUncertainty.Resolution = 7
                    End If

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "OUTPUTUNCERTAINTY" + Point.ToString, Point.ToString.GetType, _
                        CStr(OutputUncertainty.Reading), _
                        1 _
                    )
                End If

                liReturnArray.Add(myRecordObj)


                ''Expanded uncertainty

                If dbReader("EXPANDEDUNCERTAINTY") Is DBNull.Value Then

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "EXPANDEDUNCERTAINTY" + Point.ToString, Point.ToString.GetType, _
                        "", _
                        1 _
                    )

                Else
                    Dim ExpandedUncertainty As Value = New Value(CStr(dbReader("EXPANDEDUNCERTAINTY")), roundAwayFromZero)
                    If ExpandedUncertainty.Resolution > 5 Then
                        ExpandedUncertainty.Resolution = 5
                    End If

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "EXPANDEDUNCERTAINTY" + Point.ToString, Point.ToString.GetType, _
                        CStr(ExpandedUncertainty.Reading), _
                        1 _
                    )
                End If
                liReturnArray.Add(myRecordObj)

                ''ABSOLUTE ERROR
                If dbReader("ABSOLUTEERROR") Is DBNull.Value Then

                    If (dbReader("INPUTREADINGSTATUSCODE") Is DBNull.Value = False) Or _
                        (dbReader("OUTPUTREADINGSTATUSCODE") Is DBNull.Value = False) Then

                        myRecordObj = New BxData.RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                            "ABSOLUTEERROR" + Point.ToString, Point.ToString.GetType, _
                            GetReadingStatus(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable), _
                            1 _
                        )

                    Else

                        myRecordObj = New BxData.RecordObj( _
                            "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                            "ABSOLUTEERROR" + Point.ToString, Point.ToString.GetType, _
                            "", _
                             1 _
                         )

                    End If
                Else

                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "ABSOLUTEERROR" + Point.ToString, Point.ToString.GetType, _
                        Value.FormatByResolution(CDbl(dbReader("ABSOLUTEERROR")), iErrorValueResolution, roundAwayFromZero), _
                        1 _
                    )
                End If

                liReturnArray.Add(myRecordObj)

                'status passed
                If dbReader("POINTPASSED") Is DBNull.Value Then

                    ' POINTPASSED records carry the Boolean type. The value is either an empty
                    ' string or the Boolean read from the row.
                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "POINTPASSED" + Point.ToString, bIsPointPassed.GetType, _
                        "", _
                        1 _
                    )

                Else
                    myRecordObj = New BxData.RecordObj( _
                        "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                        "POINTPASSED" + Point.ToString, bIsPointPassed.GetType, _
                        CBool(dbReader("POINTPASSED")), _
                        1 _
                    )
                End If

                liReturnArray.Add(myRecordObj)

            Else

                ' No row for this point: the same 8 field names are emitted with empty values, so
                ' the report always finds the full 50-point layout.
                myRecordObj = New BxData.RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                    "INPUT" + Point.ToString, Point.ToString.GetType, _
                    "", _
                    1 _
                )
                liReturnArray.Add(myRecordObj)


                myRecordObj = New BxData.RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                    "OUTPUT" + Point.ToString, Point.ToString.GetType, _
                    "", _
                    1 _
                )
                liReturnArray.Add(myRecordObj)

                myRecordObj = New BxData.RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                    "ERROR" + Point.ToString, Point.ToString.GetType, _
                    "", _
                    1 _
                )
                liReturnArray.Add(myRecordObj)

                myRecordObj = New BxData.RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                    "INPUTUNCERTAINTY" + Point.ToString, Point.ToString.GetType, _
                    "", _
                    1 _
                )
                liReturnArray.Add(myRecordObj)

                myRecordObj = New BxData.RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                    "OUTPUTUNCERTAINTY" + Point.ToString, Point.ToString.GetType, _
                    "", _
                    1 _
                )
                liReturnArray.Add(myRecordObj)

                myRecordObj = New BxData.RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                    "EXPANDEDUNCERTAINTY" + Point.ToString, Point.ToString.GetType, _
                    "", _
                    1 _
                )
                liReturnArray.Add(myRecordObj)

                myRecordObj = New BxData.RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                    "ABSOLUTEERROR" + Point.ToString, Point.ToString.GetType, _
                    "", _
                    1 _
                )
                liReturnArray.Add(myRecordObj)

                myRecordObj = New BxData.RecordObj( _
                    "Calibration.Calibration_Points_in_Rows.Weighing_Instruments", _
                    "POINTPASSED" + Point.ToString, bIsPointPassed.GetType, _
                    "", _
                    1)

                liReturnArray.Add(myRecordObj)

            End If

        Next Point


        dbReader.Close()

        Return liReturnArray

    End Function


    ''' <summary>
    ''' Returns two Calibration.Results records: the largest expanded uncertainty over all rows, and
    ''' the expanded uncertainty at the row with the largest absolute error. Only rows with a
    ''' non-null EXPANDEDUNCERTAINTY take part. A null ERRORVALUE counts as error 0. The reader is
    ''' closed before the results are formatted.
    ''' </summary>
    Private Shared Function GetMaxUncertaintyForRegularPoints(ByVal dbReader As Data.IDataReader) As ArrayList

        Dim dataObjectRecords As New ArrayList
        Dim maxUncertaintyRecordObj As BxData.RecordObj = Nothing

        Dim maxError As Double = 0
        Dim associatedUncertainty As Double = 0
        Dim maxUncertainty As Double = 0

        Dim roundAwayFromZero As Boolean = Value.UseAwayFromZeroRounding
        Dim error_value As Double
        Dim errorValueResol As Integer

        Do While dbReader.Read

            If IsDBNull(dbReader("ROUNDAWAYFROMZERO")) = False Then
                roundAwayFromZero = CBool(dbReader("ROUNDAWAYFROMZERO"))
            End If

            ' Declared outside the loop and never reset, so a null ERRORVALUERESOL reuses the
            ' previous row's resolution, or 0 before any is read.
            If IsDBNull(dbReader("ERRORVALUERESOL")) = False Then errorValueResol = CInt(dbReader("ERRORVALUERESOL"))

            If Not dbReader("EXPANDEDUNCERTAINTY") Is DBNull.Value Then

                error_value = 0

                If IsDBNull(dbReader("ERRORVALUE")) = False Then
                    ' The error is rounded to its resolution first, then parsed back with CDbl and
                    ' made absolute. Ties and maxima are therefore judged on the displayed values,
                    ' not the raw ones.
                    error_value = Math.Abs(CDbl(Value.FormatByResolution(CDbl(dbReader("ERRORVALUE")), errorValueResol, roundAwayFromZero)))
                End If

                ' Equal errors keep the larger uncertainty. Example: rows (error -0.3, U 0.1),
                ' (0.3, 0.2) and (0.1, 0.5) give maxError 0.3, associatedUncertainty 0.2 and
                ' maxUncertainty 0.5. A first row with error 0 still sets the associated value
                ' through the tie branch when its U is above 0.
                If (error_value > maxError) Or (error_value = maxError AndAlso CDbl(dbReader("EXPANDEDUNCERTAINTY")) > associatedUncertainty) Then
                    maxError = error_value
                    associatedUncertainty = CDbl(dbReader("EXPANDEDUNCERTAINTY"))
                End If

                If CDbl(dbReader("EXPANDEDUNCERTAINTY")) > maxUncertainty Then
                    maxUncertainty = CDbl(dbReader("EXPANDEDUNCERTAINTY"))
                End If

            End If

        Loop

        dbReader.Close()

        ' No rows, no non-null uncertainties, or none above 0 leave maxUncertainty at 0. Both
        ' result fields are then emitted as empty strings rather than as zero.
        If maxUncertainty = 0 Then
            maxUncertaintyRecordObj = New BxData.RecordObj( _
                        "Calibration.Results", _
                        "MAXEXPANDEDUNCERTAINTY", _
                        maxUncertainty.ToString.GetType, _
                        "", _
                        1 _
                    )

            dataObjectRecords.Add(maxUncertaintyRecordObj)

            maxUncertaintyRecordObj = New BxData.RecordObj( _
                       "Calibration.Results", _
                       "EXPANDEDUNCERTAINTYATMAXERROR", _
                       associatedUncertainty.ToString.GetType, _
                       "", _
                       1 _
                   )

            dataObjectRecords.Add(maxUncertaintyRecordObj)

        Else

            ' Both results go through Value with Resolution capped at 5, using the rounding flag
            ' of the last row that set one. The record type comes from Double.ToString, so it is
            ' String.
            Dim maxUncertaintyValue As Value = New Value(CStr(maxUncertainty), roundAwayFromZero)

            If maxUncertaintyValue.Resolution > 5 Then
                maxUncertaintyValue.Resolution = 5
            End If

            maxUncertaintyRecordObj = New BxData.RecordObj( _
                        "Calibration.Results", _
                        "MAXEXPANDEDUNCERTAINTY", _
                        maxUncertainty.ToString.GetType, _
                        maxUncertaintyValue.Reading.ToString, _
                        1 _
                    )

            dataObjectRecords.Add(maxUncertaintyRecordObj)


            Dim associatedUncertaintyValue As Value = New Value(CStr(associatedUncertainty), roundAwayFromZero)

            If associatedUncertaintyValue.Resolution > 5 Then
                associatedUncertaintyValue.Resolution = 5
            End If

            maxUncertaintyRecordObj = New BxData.RecordObj( _
                    "Calibration.Results", _
                    "EXPANDEDUNCERTAINTYATMAXERROR", _
                    associatedUncertainty.ToString.GetType, _
                    associatedUncertaintyValue.Reading.ToString, _
                    1 _
                )

            dataObjectRecords.Add(maxUncertaintyRecordObj)
        End If

        Return dataObjectRecords

    End Function

#End Region

End Class
