Imports AldeNex
Imports ValtaRa
Imports PrivoTia
Imports System.Data.OleDb
Imports System.Text

Partial Public Class DbIOPerson
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Returns True both when the person was inserted and when a person with the same ID already
    ''' exists; an existing row is left unchanged. Any exception is swallowed and gives False.
    ''' </summary>
    Public Function AddPersonToDatabase(ByVal person As BxPerson, _
                                        ByVal connection As IDbConnection, _
                                        ByVal transaction As IDbTransaction) As Boolean

        Dim bResult As Boolean = False

        ' The insert and the PERSONCODE update run on the caller's transaction. If the update
        ' fails after the insert, False is returned but the inserted row stays inside that
        ' transaction, so the caller decides whether to commit or roll back.
        Try

            'Check to see if the Person is not already in the database
            If Me.GetPersonCode(person.ID, connection, transaction) = 0 Then

                'Clear all parameter values, to avoid using wrong values from previous calls to this method
                ClearParameters(cmdAddPerson.Parameters)

                With cmdAddPerson
                    .Connection = connection
                    .Transaction = transaction

                    ' Only Nothing becomes NULL here. Length is never negative, so an empty string
                    ' is stored as an empty string. The same holds for ID, PASSWORD, TITLE and
                    ' NOTE.
                    If Not person.Name Is Nothing AndAlso person.Name.Length >= 0 Then
                        .Parameters("NAME").Value = person.Name
                    Else
                        .Parameters("NAME").Value = DBNull.Value
                    End If

                    If Not person.ID Is Nothing AndAlso person.ID.Length >= 0 Then
                        .Parameters("ID").Value = person.ID
                    Else
                        .Parameters("ID").Value = DBNull.Value
                    End If

                    .Parameters("ISSUPERVISOR").Value = person.SuperVisor

                    If Not person.Password Is Nothing AndAlso person.Password.Length >= 0 Then
                        .Parameters("PASSWORD").Value = person.Password
                    Else
                        .Parameters("PASSWORD").Value = DBNull.Value
                    End If

                    If Not person.Title Is Nothing AndAlso person.Title.Length >= 0 Then
                        .Parameters("TITLE").Value = person.Title
                    Else
                        .Parameters("TITLE").Value = DBNull.Value
                    End If

                    If Not person.ExpirationDate.Equals(Nothing) Then
                        .Parameters("EXPIRATIONDATE").Value = person.ExpirationDate
                    Else
                        .Parameters("EXPIRATIONDATE").Value = DBNull.Value
                    End If

                    If Not person.Note Is Nothing AndAlso person.Note.Length >= 0 Then
                        .Parameters("NOTE").Value = person.Note
                    Else
                        .Parameters("NOTE").Value = DBNull.Value
                    End If

                    If Not person.LastPasswordDate.Equals(Nothing) Then
                        .Parameters("LASTPWC").Value = person.LastPasswordDate
                    Else
                        .Parameters("LASTPWC").Value = DBNull.Value
                    End If

                    ' The INSERT text fixes REMOVED = 0 and ISNEWEST = 1, so the new row is
                    ' matched by GetPersonCodeByName and listed by GetUsers.
                    .ExecuteNonQuery()

                    'Put person code into personcode record field
                    Dim PersonCode As Integer = Me.GetLastPersonCode(connection, transaction)
                    ' This takes MAX(CODE) as the code of the row just inserted, so it relies on
                    ' that row holding the highest CODE. Example: if the insert created CODE 57,
                    ' PERSONCODE of row 57 is set to 57.
                    cmdUpdatePersonCode.Connection = connection
                    cmdUpdatePersonCode.Transaction = transaction
                    cmdUpdatePersonCode.Parameters("PERSONCODE").Value = PersonCode
                    cmdUpdatePersonCode.Parameters("CODE").Value = PersonCode
                    cmdUpdatePersonCode.ExecuteNonQuery()

                    bResult = True

                End With

            Else
                bResult = True
            End If
        Catch
        End Try

        Return bResult

    End Function

    ''' <summary>
    ''' On an empty PERSON table MAX returns DBNull, CInt throws, and the Catch returns 0.
    ''' </summary>
    Private Function GetLastPersonCode(ByVal connection As IDbConnection, _
                                       ByVal transaction As IDbTransaction) As Integer

        Try

            cmdGetLastPersonCode.Connection = connection
            cmdGetLastPersonCode.Transaction = transaction

            Dim valueReturned As Object = cmdGetLastPersonCode.ExecuteScalar

            If valueReturned Is Nothing Then
                Return 0
            End If

            Return CInt(valueReturned)

        Catch
            GetLastPersonCode = 0

        End Try

    End Function

    ''' <summary>
    ''' Returns 0 when no row matches, because ExecuteScalar gives Nothing and CInt(Nothing) is 0. A
    ''' failed query also returns 0, so callers cannot tell an error from "not found". The stored ID
    ''' is upper-cased before comparison, while sID is passed exactly as given.
    ''' </summary>
    Public Function GetPersonCode(ByVal sID As String, _
                                  ByVal connection As IDbConnection, _
                                  ByVal transaction As IDbTransaction) As Integer

        'returns an Integer being the Code of the Personscreen record with ID sID

        Try

            'Clear all parameter values, to avoid using wrong values from previous calls to this method
            ClearParameters(cmdGetPersonCode.Parameters)

            With cmdGetPersonCode
                .Connection = connection
                .Transaction = transaction

                .Parameters("ID").Value = sID
                Return CInt(.ExecuteScalar)

            End With

        Catch
            GetPersonCode = 0

        End Try

    End Function

    ''' <summary>
    ''' Only rows with ISNEWEST = 1 are considered. The stored NAME is upper-cased; sName is passed
    ''' as given. If several rows match, ExecuteScalar returns the CODE of the first one.
    ''' </summary>
    Public Function GetPersonCodeByName(ByVal sName As String, _
                                        ByVal connection As IDbConnection, _
                                        ByVal transaction As IDbTransaction) As Integer

        'returns an Integer being the Code of the Personscreen record with NAME sName

        Try
            'Clear all parameter values, to avoid using wrong values from previous calls to this method
            ClearParameters(cmdGetPersonCodeByName.Parameters)

            With cmdGetPersonCodeByName
                .Connection = connection
                .Transaction = transaction

                .Parameters("NAME").Value = sName
                Return CInt(.ExecuteScalar)

            End With

        Catch
            GetPersonCodeByName = 0

        End Try

    End Function

    ''' <summary>
    ''' Returns True when the group already exists. Here an empty name is stored as NULL, unlike the
    ''' person fields.
    ''' </summary>
    Public Function AddPersonGroupToDatabase(ByVal personGroup As PrivoTia.PersonGroup, _
                                             ByVal connection As IDbConnection, _
                                             ByVal transaction As IDbTransaction) As Boolean

        Dim bResult As Boolean = False

        Try

            'Check to see if the PersonGroup ist not already in the database
            If Me.GetPersonGroupCode(personGroup.Name, connection, transaction) = 0 Then

                'Clear all parameter values, to avoid using wrong values from previous calls to this method
                ClearParameters(cmdAddPersonGroup.Parameters)

                With cmdAddPersonGroup
                    .Connection = connection
                    .Transaction = transaction

                    If Not personGroup.Name Is Nothing AndAlso personGroup.Name.Length > 0 Then
                        .Parameters("NAME").Value = personGroup.Name
                    Else
                        .Parameters("NAME").Value = DBNull.Value
                    End If

                    .ExecuteNonQuery()
                    bResult = True
                End With

            Else
                bResult = True
            End If
        Catch
        End Try

        Return bResult

    End Function

    Public Function GetPersonGroupCode(ByVal sName As String, _
                                       ByVal connection As IDbConnection, _
                                       ByVal transaction As IDbTransaction) As Integer

        'returns an Integer being the Code of the PersonGroup record with Name sName

        Try

            'Clear all parameter values, to avoid using wrong values from previous calls to this method
            ClearParameters(cmdGetPersonGroupCode.Parameters)

            With cmdGetPersonGroupCode
                .Connection = connection
                .Transaction = transaction

                .Parameters("NAME").Value = sName
                Return CInt(.ExecuteScalar)

            End With

        Catch
            GetPersonGroupCode = 0

        End Try

    End Function

    ''' <summary>
    ''' An unknown person ID or group name is not an error: nothing is inserted and True is
    ''' returned. False results only from an exception.
    ''' </summary>
    Public Function AddPersonGroupLinkToDatabase(ByVal personGroupLink As PrivoTia.PersonAndGroupLink, _
                                                 ByVal connection As IDbConnection, _
                                                 ByVal transaction As IDbTransaction) As Boolean

        Dim bResult As Boolean = False
        Dim lPersonCode As Integer
        Dim lPersonGroupCode As Integer

        Try

            'First Get the appropriate Codes for the ID and GroupName
            lPersonCode = GetPersonCode(personGroupLink.PersonID, connection, transaction)
            lPersonGroupCode = GetPersonGroupCode(personGroupLink.GroupName, connection, transaction)

            'Check that these codes are > 0
            If lPersonCode <> 0 AndAlso lPersonGroupCode <> 0 Then

                'Check to see if the personGroupLink is not already in the database
                If Me.IsExistingLink(lPersonGroupCode, lPersonCode, connection, transaction) = False Then

                    'Clear all parameter values, to avoid using wrong values from previous calls to this method
                    ClearParameters(cmdAddPersonGroupLink.Parameters)

                    With cmdAddPersonGroupLink
                        .Connection = connection
                        .Transaction = transaction

                        ' OLE DB binds parameters by their position in the collection, not by
                        ' name. The collection order (PERSONCODE, PGRPCODE) must match the order
                        ' of the ? markers, whatever order the values are assigned in.
                        .Parameters("PGRPCODE").Value = lPersonGroupCode
                        .Parameters("PERSONCODE").Value = lPersonCode

                        .ExecuteNonQuery()
                        bResult = True
                    End With
                Else
                    bResult = True

                End If

            Else
                bResult = True
            End If
        Catch
        End Try

        Return bResult

    End Function

    ''' <summary>
    ''' Any failure returns False, so the caller goes on to attempt the insert.
    ''' </summary>
    Public Function IsExistingLink(ByVal lPersonGroupCode As Integer, _
                                   ByVal lPersonCode As Integer, _
                                   ByVal connection As IDbConnection, _
                                   ByVal transaction As IDbTransaction) As Boolean

        'returns True if there are records in the PersonGroupLink table with the PersonCode-GroupCode combination

        Try

            'Clear all parameter values, to avoid using wrong values from previous calls to this method
            ClearParameters(cmdPersonGroupLinkExist.Parameters)

            With cmdPersonGroupLinkExist
                .Connection = connection
                .Transaction = transaction

                .Parameters("PGRPCODE").Value = lPersonGroupCode
                .Parameters("PERSONCODE").Value = lPersonCode

                Return CInt(.ExecuteScalar) > 0

            End With

        Catch
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Like AddPersonGroupLinkToDatabase, a missing group or action inserts nothing and still
    ''' returns True.
    ''' </summary>
    Public Function AddGroupActionLinkToDatabase(ByVal GroupActionLink As PrivoTia.GroupAndActionLink, _
                                                 ByVal connection As IDbConnection, _
                                                 ByVal transaction As IDbTransaction) As Boolean

        Dim bResult As Boolean = False
        Dim lActionNumber As Integer
        Dim lPersonGroupCode As Integer

        Try

            'First Get the appropriate Codes for the GroupID and ActionName
            lPersonGroupCode = GetPersonGroupCode(GroupActionLink.GroupName, connection, transaction)
            lActionNumber = GetActionCode(GroupActionLink.ActionName, connection, transaction)

            'Check that these codes are > 0
            If Not lPersonGroupCode = 0 AndAlso Not lActionNumber = 0 Then

                'Check to see if the action-group combination does not already exist                    
                If Me.IsExistingGroupLink(lPersonGroupCode, lActionNumber, connection, transaction) = False Then

                    'Clear all parameter values, to avoid using wrong values from previous calls to this method
                    ClearParameters(cmdAddGroupActionLink.Parameters)

                    With cmdAddGroupActionLink
                        .Connection = connection
                        .Transaction = transaction

                        .Parameters("ACTIONCODE").Value = lActionNumber
                        .Parameters("PGRPCODE").Value = lPersonGroupCode

                        .ExecuteNonQuery()
                        bResult = True
                    End With
                Else
                    bResult = True

                End If

            Else
                bResult = True
            End If
        Catch
        End Try

        Return bResult

    End Function

    Public Function GetActionCode(ByVal sActionName As String, _
                                  ByVal connection As IDbConnection, _
                                  ByVal transaction As IDbTransaction) As Integer

        'returns an Integer being the Code of the Action record with Name sActionName

        Try

            'Clear all parameter values, to avoid using wrong values from previous calls to this method
            ClearParameters(cmdGetActionCode.Parameters)

            With cmdGetActionCode
                .Connection = connection
                .Transaction = transaction

                .Parameters("NAME").Value = sActionName
                Return CInt(.ExecuteScalar)

            End With

        Catch
            GetActionCode = 0

        End Try

    End Function

    ''' <summary>
    ''' Any failure returns False, so the caller goes on to attempt the insert.
    ''' </summary>
    Public Function IsExistingGroupLink(ByVal lPersonGroupCode As Integer, _
                                        ByVal lActionCode As Integer, _
                                        ByVal connection As IDbConnection, _
                                        ByVal transaction As IDbTransaction) As Boolean

        'returns True if there are records in the ActionLink table with the ActionCode-PersonGroupCode combination

        Try

            'Clear all parameter values, to avoid using wrong values from previous calls to this method
            ClearParameters(cmdGroupActionLinkExist.Parameters)

            With cmdGroupActionLinkExist
                .Connection = connection
                .Transaction = transaction

                .Parameters("PGRPCODE").Value = lPersonGroupCode
                .Parameters("ACTIONCODE").Value = lActionCode

                Return CInt(.ExecuteScalar) > 0

            End With

        Catch
            Return False

        End Try

    End Function

    ''' <summary>
    ''' No matching row returns Nothing, because CStr(Nothing) is Nothing. An exception, for example
    ''' when NAME is NULL and CStr(DBNull) throws, returns "".
    ''' </summary>
    Public Function GetELVILIXActionName(ByVal lActionCode As Integer, _
                                     ByVal connection As IDbConnection, _
                                     ByVal transaction As IDbTransaction) As String

        'returns a string being the actionname, of action with code lActioncode

        Try

            'Clear all parameter values, to avoid using wrong values from previous calls to this method
            ClearParameters(cmdGetELVILIXActionName.Parameters)

            With cmdGetELVILIXActionName
                .Connection = connection
                .Transaction = transaction

                .Parameters("CODE").Value = lActionCode
                Return CStr(.ExecuteScalar)

            End With

        Catch
            GetELVILIXActionName = ""

        End Try

    End Function

    ''' <summary>
    ''' Rules applied: a row for user and device allows access. Otherwise, a device listed anywhere
    ''' in DEVICEACCESSIBILITY denies access, and an unlisted device allows it. For a position: a
    ''' row for user and position leads on to the device rules, and so does a position missing from
    ''' POSITIONACCESSIBILITY. A position listed for other users only denies access. Exceptions are
    ''' not caught here and reach the caller.
    ''' </summary>
    Public Function CheckAccessibility(ByVal jointInfo As ValtaRa.JointInfo, _
                                       ByVal userCode As Integer, _
                                       ByVal connection As IDbConnection, _
                                       ByVal transaction As IDbTransaction) As Boolean

        'Return True if user has access to position/Device

        Dim dataReader As OleDbDataReader
        Dim returnValue As Object

        'Check if either PosCode or DevCode is 0
        If jointInfo.PosCode = 0 Or jointInfo.DevCode = 0 Then

            'no valid jointInfo

            'Clear all parameter values, to avoid using wrong values from previous calls to this method
            ClearParameters(cmdCheckDevAccessibility.Parameters)

            'lookup in Deviceaccessibility table
            cmdCheckDevAccessibility.Connection = CType(connection, OleDbConnection)
            ' The CType casts throw InvalidCastException unless the caller passes OLE DB
            ' connection and transaction objects.
            cmdCheckDevAccessibility.Transaction = CType(transaction, OleDbTransaction)

            ' The parameter collection holds DEVCODE before PERSONCODE. Because OLE DB binds by
            ' position, that order must match the ? markers in the resource command text.
            cmdCheckDevAccessibility.Parameters("PERSONCODE").Value = userCode
            cmdCheckDevAccessibility.Parameters("DEVCODE").Value = jointInfo.DevCode

            dataReader = cmdCheckDevAccessibility.ExecuteReader

            If dataReader.Read Then

                ' Each reader is closed before the next command runs, because an OLE DB connection
                ' with an open data reader cannot execute another command.
                dataReader.Close()

                'everything is allowed
                CheckAccessibility = True

            Else   'No explicit authorization found in database

                dataReader.Close()

                'Lookup if there is any entry in Database regarding device, if not Everything is allowed

                'Clear all parameter values, to avoid using wrong values from previous calls to this method
                ClearParameters(cmdNoDevAccessibilty.Parameters)

                cmdNoDevAccessibilty.Connection = CType(connection, OleDbConnection)
                cmdNoDevAccessibilty.Transaction = CType(transaction, OleDbTransaction)

                cmdNoDevAccessibilty.Parameters("DEVCODE").Value = jointInfo.DevCode

                returnValue = cmdNoDevAccessibilty.ExecuteScalar

                ' DBNull is tested as well as Nothing, so a row whose DEVCODE is NULL counts as no
                ' entry.
                If Not returnValue Is Nothing AndAlso Not returnValue Is DBNull.Value Then
                    'no explicit auhtorization given in database, and device is dependant on any position (even if it's not linked to used position)
                    'this is considered to be non-allowed
                    CheckAccessibility = False
                Else
                    'no entry in database available regarding device, so for every 
                    'position/persondevice combination, every action on that device
                    'is allowed
                    CheckAccessibility = True
                End If

            End If

        Else

            'jointInfo seems to include a valid Position

            'Clear all parameter values, to avoid using wrong values from previous calls to this method
            ClearParameters(cmdCheckPosAccessibility.Parameters)

            'lookup in Positionaccessibility table
            cmdCheckPosAccessibility.Connection = CType(connection, OleDbConnection)
            cmdCheckPosAccessibility.Transaction = CType(transaction, OleDbTransaction)

            cmdCheckPosAccessibility.Parameters("PERSONCODE").Value = userCode
            cmdCheckPosAccessibility.Parameters("POSCODE").Value = jointInfo.PosCode

            dataReader = cmdCheckPosAccessibility.ExecuteReader

            If dataReader.Read Then

                dataReader.Close()

                'user has access to position --> check the device

                'Clear all parameter values, to avoid using wrong values from previous calls to this method
                ClearParameters(cmdCheckDevAccessibility.Parameters)

                cmdCheckDevAccessibility.Connection = CType(connection, OleDbConnection)
                cmdCheckDevAccessibility.Transaction = CType(transaction, OleDbTransaction)

                cmdCheckDevAccessibility.Parameters("PERSONCODE").Value = userCode
                cmdCheckDevAccessibility.Parameters("DEVCODE").Value = jointInfo.DevCode

                dataReader = cmdCheckDevAccessibility.ExecuteReader

                If dataReader.Read Then

                    dataReader.Close()

                    'everything is allowed
                    CheckAccessibility = True

                Else   'No explicit authorization found in database

                    dataReader.Close()

                    'Lookup if there is any entry in Database regarding device, if not Everything is allowed

                    'Clear all parameter values, to avoid using wrong values from previous calls to this method
                    ClearParameters(cmdNoDevAccessibilty.Parameters)

                    cmdNoDevAccessibilty.Connection = CType(connection, OleDbConnection)
                    cmdNoDevAccessibilty.Transaction = CType(transaction, OleDbTransaction)

                    cmdNoDevAccessibilty.Parameters("DEVCODE").Value = jointInfo.DevCode
                    dataReader = cmdNoDevAccessibilty.ExecuteReader

                    If dataReader.Read Then
                        dataReader.Close()
                        'no explicit auhtorization given in database, and device is dependant on any position (even if it's not linked to used position)
                        'this is considered to be non-allowed
                        CheckAccessibility = False
                    Else
                        dataReader.Close()
                        'no entry in database available regarding device, so for every 
                        'position/persondevice combination, every action on that device
                        'is allowed
                        CheckAccessibility = True
                    End If

                End If

            Else

                dataReader.Close()

                'No authorization in database for position and user --> is there any entry in database concerning the position?

                'Clear all parameter values, to avoid using wrong values from previous calls to this method
                ClearParameters(cmdNoPosAccessibilty.Parameters)

                'Check if there are any relations in database regarding position, if not, everything is allowed

                cmdNoPosAccessibilty.Connection = CType(connection, OleDbConnection)
                cmdNoPosAccessibilty.Transaction = CType(transaction, OleDbTransaction)

                cmdNoPosAccessibilty.Parameters("POSCODE").Value = jointInfo.PosCode

                ' Only the existence of a row matters here, not its value.
                returnValue = cmdNoPosAccessibilty.ExecuteScalar

                If Not returnValue Is Nothing AndAlso Not returnValue Is DBNull.Value Then
                    'Yes --> user has no access to position, return False
                    CheckAccessibility = False

                Else

                    'No relation with pos found in database (vr, non-mentioned in table, so everything's allowed

                    're-check Devaccessibility and everything of device is allowed --> just retreive all information concerning device
                    'Clear all parameter values, to avoid using wrong values from previous calls to this method
                    ClearParameters(cmdCheckDevAccessibility.Parameters)

                    ' This path repeats the device rules used when the user has explicit position
                    ' access.
                    cmdCheckDevAccessibility.Connection = CType(connection, OleDbConnection)
                    cmdCheckDevAccessibility.Transaction = CType(transaction, OleDbTransaction)

                    cmdCheckDevAccessibility.Parameters("PERSONCODE").Value = userCode
                    cmdCheckDevAccessibility.Parameters("DEVCODE").Value = jointInfo.DevCode

                    dataReader = cmdCheckDevAccessibility.ExecuteReader

                    If dataReader.Read Then

                        dataReader.Close()

                        'everything is allowed
                        CheckAccessibility = True

                    Else   'No explicit authorization found in database

                        dataReader.Close()

                        'Lookup if there is any entry in Database regarding device, if not Everything is allowed

                        'Clear all parameter values, to avoid using wrong values from previous calls to this method
                        ClearParameters(cmdNoDevAccessibilty.Parameters)

                        cmdNoDevAccessibilty.Connection = CType(connection, OleDbConnection)
                        cmdNoDevAccessibilty.Transaction = CType(transaction, OleDbTransaction)

                        cmdNoDevAccessibilty.Parameters("DEVCODE").Value = jointInfo.DevCode
                        dataReader = cmdNoDevAccessibilty.ExecuteReader

                        If dataReader.Read Then
                            dataReader.Close()
                            'no explicit auhtorization given in database, and device is dependant on any position (even if it's not linked to used position)
                            'this is considered to be non-allowed
                            CheckAccessibility = False
                        Else
                            dataReader.Close()
                            'no entry in database available regarding device, so for every 
                            'position/persondevice combination, every action on that device
                            'is allowed
                            CheckAccessibility = True
                        End If

                    End If

                End If

            End If

        End If

    End Function

    ''' <summary>
    ''' Returns active users (REMOVED = 0, ISNEWEST = 1) ordered by name. Unlike the other methods,
    ''' exceptions are not caught: the Finally block only releases the reader and command, and the
    ''' exception reaches the caller.
    ''' </summary>
    Public Function GetUsers(ByVal mobileSecurityPlus As Boolean, _
                             ByVal onlyUsersBelongingToSiteGroup As Boolean, _
                             ByVal isSuperVisor As Boolean, _
                             ByVal currentUserCode As Integer, _
                             ByVal numberOfBadLoginsAllowed As Byte, _
                             ByVal mobilePasswordChangePeriod As Integer, _
                             ByVal mobilePasswordEnabled As Boolean, _
                             ByVal connection As IDbConnection, _
                             ByVal transaction As IDbTransaction) As Person()

        Dim users As List(Of Person) = New List(Of Person)()

        Dim dataCommand As IDbCommand = Nothing
        Dim dataReader As IDataReader = Nothing

        Dim sb As StringBuilder = New StringBuilder()

        Try

            sb.Append("SELECT CODE, NAME, ID, TITLE, NOTE, ISSUPERVISOR, EXPIRATIONDATE, ATTEMPTCOUNT, ISMOBILESUPERVISOR, MOBILEPASSWORD, MOBILEPASSWORDSALT, MOBILEPASSWORDDATE FROM PERSON WHERE (REMOVED = 0) AND (ISNEWEST = 1)")

            If mobileSecurityPlus Then

                sb.Append(" AND (ISMOBILEUSER = 1)")

                ' The password filter applies only together with mobileSecurityPlus.
                If mobilePasswordEnabled Then
                    sb.Append(" AND (MOBILEPASSWORD IS NOT NULL)")
                End If

            End If

            ' Supervisors always see all users. Everyone else sees only users who share at least
            ' one site group (ISSITEGROUP = 1) with currentUserCode.
            If onlyUsersBelongingToSiteGroup AndAlso Not isSuperVisor Then

                sb.Append(" AND CODE IN (SELECT PERSONLINK.PERSONCODE ")
                sb.Append("FROM PERSONLINK INNER JOIN PERSONGROUP ON PERSONGROUP.CODE = PERSONLINK.PGRPCODE ")
                sb.Append("WHERE (PERSONLINK.PGRPCODE IN ")

                sb.Append("(SELECT PERSONLINK.PGRPCODE ")
                sb.Append("FROM PERSONLINK INNER JOIN PERSONGROUP ON PERSONGROUP.CODE = PERSONLINK.PGRPCODE ")
                sb.Append("WHERE (PERSONLINK.PERSONCODE = ")
                ' currentUserCode is an Integer, so its text is written into the SQL as digits and
                ' an optional sign.
                sb.Append(currentUserCode.ToString())
                sb.Append(") AND (PERSONGROUP.ISSITEGROUP = 1)))")

                sb.Append(")")

            End If

            sb.Append(" ORDER BY NAME")

            dataCommand = New OleDb.OleDbCommand(sb.ToString(), connection, transaction)

            ' SingleResult reads only the first result set of the batch.
            dataReader = dataCommand.ExecuteReader(CommandBehavior.SingleResult)

            While dataReader.Read()

                ' A NULL expiration date means the user never expires.
                If dataReader("EXPIRATIONDATE") IsNot DBNull.Value Then

                    Dim nowDate As Date = DateTime.Now
                    Dim expirationDate As Date = dataReader("EXPIRATIONDATE")

                    ' Today's date is turned into a string and back, which drops the time of day,
                    ' and the string is parsed with the current culture. Example: an expiration at
                    ' midnight of the current day compares equal, so the user is still listed;
                    ' from the next day on the user is skipped.
                    If Date.Compare(nowDate.ToShortDateString(), expirationDate) > 0 Then
                        Continue While
                    End If

                End If

                Dim user As Person = New Person()

                user.ID = dataReader("ID").ToString()
                user.Name = dataReader("NAME").ToString()
                user.Title = dataReader("TITLE").ToString()
                user.UserNote = dataReader("NOTE").ToString()

                ' Without mobileSecurityPlus every listed user is treated as a mobile supervisor.
                If mobileSecurityPlus Then
                    user.IsMobileSupervisor = ReadDb.GetBool(dataReader, "ISMOBILESUPERVISOR")
                Else
                    user.IsMobileSupervisor = True
                End If

                If mobilePasswordEnabled Then

                    user.MobilePassword = dataReader("MOBILEPASSWORD").ToString()
                    user.MobilePasswordSalt = dataReader("MOBILEPASSWORDSALT").ToString()

                Else

                    ' The password columns are always selected but are handed out only when mobile
                    ' passwords are enabled.
                    user.MobilePassword = Nothing
                    user.MobilePasswordSalt = Nothing

                End If

                ' The bad-login allowance is given only when both mobile flags are set; otherwise
                ' it is 0.
                user.NumberOfBadLoginsRemaining = If(mobileSecurityPlus And mobilePasswordEnabled, numberOfBadLoginsAllowed, 0)
                ' And binds tighter than AndAlso, so MOBILEPASSWORDDATE is read only when both
                ' flags are True. Example: with a change period of 90, a user becomes Disabled
                ' from 90 days after the last mobile password change.
                user.Disabled = mobileSecurityPlus And mobilePasswordEnabled AndAlso DateTime.Now >= ReadDb.GetDateTime(dataReader, "MOBILEPASSWORDDATE").AddDays(mobilePasswordChangePeriod)

                users.Add(user)

            End While

        Finally

            ' Closing the reader in Finally releases the connection for further commands even when
            ' reading throws.
            If dataReader IsNot Nothing Then
                dataReader.Close()
            End If

            If dataCommand IsNot Nothing Then
                dataCommand.Dispose()
            End If

        End Try

        Return users.ToArray()

    End Function

End Class
