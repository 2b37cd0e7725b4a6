' Runs database conversion steps on a caller's OleDb connection and transaction, building Oracle
' or SQL Server syntax depending on IsOracle and sending each statement through
' ExecuteConversionSentence. Work order numbers are copied into procedures and procedure history
' from a device column named in an external config file, and work order status is taken from
' pending work orders, passed from position procedures to joined device procedures, and then given
' a default. Entity correction copies missing entities from position functions to joined device
' functions, deletes duplicate entity rows, and logs both to a timestamped text file that is
' opened only when needed.
Imports System.Text
Imports ValleRo
Imports ValleRo.Helpers
Imports ValtaRa
Imports System
Imports System.IO
Imports ValtaRa.Helpers
Imports ValtaRa.ConvertOldElvilixDataToNew
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports AldeNex
Imports System.Text.RegularExpressions

Partial Public Class DbhDBConversion
  Inherits DbhBase

#Region "Declarations"

#End Region

#Region "Public Methods"

#Region "Private methods"
  ''' <summary>
  ''' Runs three updates that share one device column name, sDataSource: work order number into
  ''' active procedures, work order number into procedure history, and pending work order status
  ''' into active procedures. If no valid column name can be read, none of the three runs.
  ''' </summary>
  Private Sub CopyWorkOrderDataFromFreeDevice(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
    Dim sDataSource As String = ""

    ' Any failure here, such as a missing registry key, a missing InstallDir value or an
    ' unreadable config file, is swallowed and leaves sDataSource empty, which skips every update
    ' below.
    Try
        ' The key under Wow6432Node is opened by its literal path, so the 32-bit registry view is
        ' read on a 64-bit machine without changing the view.
        Using b3Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Vellelia Oy Ab\Vellelia Business Bridge")
        Dim installDir As String = ""
        If (b3Key IsNot Nothing) Then
          installDir = b3Key.GetValue("InstallDir").ToString()

          If installDir.Length > 0 Then

            Dim map As New  _
              System.Configuration.ExeConfigurationFileMap()

            ' The file name is joined to installDir by plain concatenation, so the stored
            ' directory must already end with a path separator for the file to be found.
            map.ExeConfigFilename = installDir + "B3.Core.ElvilixModel.Dao.dll.config"
            Dim config As System.Configuration.Configuration = _
              System.Configuration.ConfigurationManager.OpenMappedExeConfiguration( _
                map, System.Configuration.ConfigurationUserLevel.None)

            ' A missing setting makes the indexer return Nothing, and reading Value then throws
            ' into the empty Catch, giving the same result as having no setting.
            sDataSource = config.AppSettings.Settings("DeviceLevelWorkorderNumberField").Value
          End If

      End If
      End Using
    Catch ex As Exception

    End Try

    ' The column name is spliced into the SQL text, so it must be a bare identifier, a letter or
    ' underscore followed by letters, digits or underscores. Dotted names, spaces or quotes make
    ' the whole method do nothing.
    If sDataSource.Length > 0 AndAlso Regex.IsMatch(sDataSource, "^[A-Za-z_][A-Za-z0-9_]*$") Then

      Dim sSQL As New StringBuilder()
      sSQL.Length = 0

      With sSQL
        ' Oracle has no UPDATE ... FROM, so a correlated subquery supplies the value and the same
        ' subquery repeated in WHERE EXISTS limits the update to rows that have a match. Without
        ' it, procedures with no matching device would be set to NULL.
        If ValleRo.Helpers.IsOracle Then
          ' SUBSTR(x, 1, 50) here and LEFT(x, 50) in the other branch both cap the copied value at
          ' 50 characters. For example, a 60-character device value is stored as its first 50.
          ' DISTINCT lets duplicate join rows collapse to one value, but the subquery must still
          ' yield only one distinct value per procedure.
          .Append("UPDATE CALPROCEDURE SET WORKORDERNUMBER = (SELECT DISTINCT SUBSTR(DEVICE.")
          .Append(sDataSource)
          .Append(", 1, 50) FROM DEVICE INNER JOIN ")
          .Append("FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE INNER JOIN CALPROCEDURE CP1 ON FUNC.FUNCCODE = CP1.FUNCCODE ")
          .Append("WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
          .Append("AND NOT EXISTS (SELECT 'X' FROM JOINT ")
          .Append("WHERE DEVICE.DEVCODE=JOINT.DEVCODE AND JOINT.JOINTSTATUS=1) AND CALPROCEDURE.ISACTIVE = 1) ")
          .Append("WHERE EXISTS (SELECT DISTINCT SUBSTR(DEVICE.")
          .Append(sDataSource)
          .Append(", 1, 50) FROM DEVICE INNER JOIN ")
          .Append("FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE INNER JOIN CALPROCEDURE CP1 ON FUNC.FUNCCODE = CP1.FUNCCODE ")
          .Append("WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
          .Append("AND NOT EXISTS (SELECT 'X' FROM JOINT ")
          .Append("WHERE DEVICE.DEVCODE=JOINT.DEVCODE AND JOINT.JOINTSTATUS=1) AND CALPROCEDURE.ISACTIVE = 1)")
        Else
          ' SQL Server form: CP1 is a second reference to CALPROCEDURE matched back to the target
          ' by CODE. Only active procedures on devices without a JOINT row of status 1 get a
          ' value.
          .Append("UPDATE CALPROCEDURE SET WORKORDERNUMBER = LEFT(DEVICE.")
          .Append(sDataSource)
          .Append(",50) FROM DEVICE INNER JOIN FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE ")
          .Append("INNER JOIN CALPROCEDURE AS CP1 ON FUNC.FUNCCODE = CP1.FUNCCODE ")
          .Append("AND NOT EXISTS (SELECT 'X' FROM JOINT ")
          .Append("WHERE DEVICE.DEVCODE=JOINT.DEVCODE AND JOINT.JOINTSTATUS=1) AND CP1.ISACTIVE = 1 WHERE CP1.CODE = CALPROCEDURE.CODE")
        End If
      End With

      ExecuteConversionSentence(sSQL.ToString, connection, transaction)

      'Copy work order number from device level to procedure history
      sSQL.Length = 0
      With sSQL
        If ValleRo.Helpers.IsOracle Then
          ' History rows are matched to device history through EVENTCODE instead of through FUNC,
          ' and no active or joint filter applies here.
          .Append("UPDATE CALPROCEDUREHISTORY SET CALPROCEDUREHISTORY.WORKORDERNUMBER = (SELECT DISTINCT SUBSTR(DEVICEHISTORY.")
          .Append(sDataSource)
          .Append(", 1, 50) FROM DEVICEHISTORY INNER JOIN ")
          .Append("CALPROCEDUREHISTORY CP1 ON DEVICEHISTORY.EVENTCODE = CP1.EVENTCODE WHERE DEVICEHISTORY.EVENTCODE = CALPROCEDUREHISTORY.EVENTCODE) ")
          .Append("WHERE EXISTS (SELECT DISTINCT SUBSTR(DEVICEHISTORY.")
          .Append(sDataSource)
          .Append(", 1, 50) FROM DEVICEHISTORY INNER JOIN ")
          .Append("CALPROCEDUREHISTORY CP1 ON DEVICEHISTORY.EVENTCODE = CP1.EVENTCODE WHERE DEVICEHISTORY.EVENTCODE = CALPROCEDUREHISTORY.EVENTCODE)")
        Else
          .Append("UPDATE CALPROCEDUREHISTORY SET CALPROCEDUREHISTORY.WORKORDERNUMBER = LEFT(DEVICEHISTORY.")
          .Append(sDataSource)
          .Append(",50) FROM DEVICEHISTORY INNER JOIN CALPROCEDUREHISTORY AS CP1 ON DEVICEHISTORY.EVENTCODE = CP1.EVENTCODE WHERE DEVICEHISTORY.EVENTCODE = CALPROCEDUREHISTORY.EVENTCODE")
        End If
      End With
      ExecuteConversionSentence(sSQL.ToString, connection, transaction)

      'Copy work order status from Device pending work orders to procedure
      sSQL.Length = 0
      With sSQL
        If ValleRo.Helpers.IsOracle Then
          ' Status comes only from pending rows whose status code is 1, found by the DEVID of the
          ' device that owns the procedure's function. That inner DEVID subquery must return a
          ' single row for each procedure.
          .Append("UPDATE CALPROCEDURE SET CALPROCEDURE.WORKORDERSTATUSCODE = (SELECT DISTINCT WORKORDERPENDING.WORKORDERSTATUSCODE FROM WORKORDERPENDING WHERE WORKORDERPENDING.DEVICEID = ")
          .Append("(SELECT DEVID FROM DEVICE INNER JOIN FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
          .Append("AND NOT EXISTS (SELECT 'X' FROM JOINT ")
          .Append("WHERE DEVICE.DEVCODE=JOINT.DEVCODE AND JOINT.JOINTSTATUS=1)) ")
          .Append("AND WORKORDERPENDING.WORKORDERSTATUSCODE= 1 AND CALPROCEDURE.ISACTIVE = 1) ")
          .Append("WHERE EXISTS (SELECT DISTINCT WORKORDERPENDING.WORKORDERSTATUSCODE FROM WORKORDERPENDING WHERE WORKORDERPENDING.DEVICEID = ")
          .Append("(SELECT DEVID FROM DEVICE INNER JOIN FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
          .Append("AND NOT EXISTS (SELECT 'X' FROM JOINT ")
          .Append("WHERE DEVICE.DEVCODE=JOINT.DEVCODE AND JOINT.JOINTSTATUS=1)) ")
          .Append("AND WORKORDERPENDING.WORKORDERSTATUSCODE= 1 AND CALPROCEDURE.ISACTIVE = 1)")
        Else
          ' The SQL Server form joins WORKORDERPENDING in the FROM clause, so a procedure without
          ' a matching pending row is left unchanged.
          .Append("UPDATE CALPROCEDURE SET CALPROCEDURE.WORKORDERSTATUSCODE = WORKORDERPENDING.WORKORDERSTATUSCODE FROM WORKORDERPENDING WHERE WORKORDERPENDING.DEVICEID = ")
          .Append("(SELECT DEVID FROM DEVICE INNER JOIN FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
          .Append("AND NOT EXISTS (SELECT 'X' FROM JOINT ")
          .Append("WHERE DEVICE.DEVCODE=JOINT.DEVCODE AND JOINT.JOINTSTATUS=1)) ")
          .Append("AND WORKORDERPENDING.WORKORDERSTATUSCODE= 1 AND CALPROCEDURE.ISACTIVE = 1")
        End If
      End With
      ExecuteConversionSentence(sSQL.ToString, connection, transaction)
    End If
  End Sub

  ''' <summary>
  ''' Sets work order status in three steps whose order matters. First, position procedures get
  ''' status from pending position work orders. Next, device procedures copy the status of the
  ''' position procedure they are joined to. Last, every procedure still NULL gets 6. Running the
  ''' default earlier would block the first two steps from filling in values.
  ''' </summary>
  Private Sub SetWorkOrderStatusForProcedure(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
    'Set WorkOrderStatusCode according to procedure level pending work orders
    Dim sSQL As New StringBuilder()
    sSQL.Length = 0
    With sSQL
      If ValleRo.Helpers.IsOracle Then
        ' Mirrors the device-level status update in CopyWorkOrderDataFromFreeDevice, but matches
        ' pending rows by POSITIONID through the position that owns the procedure's function.
        .Append("UPDATE CALPROCEDURE SET CALPROCEDURE.WORKORDERSTATUSCODE = (SELECT DISTINCT WORKORDERPENDING.WORKORDERSTATUSCODE FROM WORKORDERPENDING WHERE WORKORDERPENDING.POSITIONID = ")
        .Append("(SELECT POSID FROM POSITION INNER JOIN FUNC ON POSITION.POSCODE = FUNC.POSCODE WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE) ")
        .Append("AND WORKORDERPENDING.WORKORDERSTATUSCODE= 1 AND CALPROCEDURE.ISACTIVE = 1) ")
        .Append("WHERE EXISTS (SELECT DISTINCT WORKORDERPENDING.WORKORDERSTATUSCODE FROM WORKORDERPENDING WHERE WORKORDERPENDING.POSITIONID = ")
        .Append("(SELECT POSID FROM POSITION INNER JOIN FUNC ON POSITION.POSCODE = FUNC.POSCODE WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE) ")
        .Append("AND WORKORDERPENDING.WORKORDERSTATUSCODE= 1 AND CALPROCEDURE.ISACTIVE = 1)")
      Else
        .Append("UPDATE CALPROCEDURE SET CALPROCEDURE.WORKORDERSTATUSCODE = WORKORDERPENDING.WORKORDERSTATUSCODE FROM WORKORDERPENDING WHERE WORKORDERPENDING.POSITIONID = ")
        .Append("(SELECT POSID FROM POSITION INNER JOIN FUNC ON POSITION.POSCODE = FUNC.POSCODE WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE) ")
        .Append("AND WORKORDERPENDING.WORKORDERSTATUSCODE= 1 AND CALPROCEDURE.ISACTIVE = 1")
      End If
    End With
    ExecuteConversionSentence(sSQL.ToString, connection, transaction)

    'Propagate WorkOrderStatusCode from position level procedure to device level procedures
    sSQL.Length = 0
    With sSQL
      If ValleRo.Helpers.IsOracle Then
        ' Path: CP1's function F1 is the position side of a JOINT, whose DEVFUNCCODE gives F2, and
        ' the target procedure is the one on F2. This reads the values set by the statement
        ' before, so it must run after it.
        .Append("UPDATE CALPROCEDURE SET CALPROCEDURE.WORKORDERSTATUSCODE = (SELECT DISTINCT CP1.WORKORDERSTATUSCODE FROM CALPROCEDURE CP1 INNER JOIN ")
        .Append("FUNC F1 ON CP1.FUNCCODE = F1.FUNCCODE INNER JOIN ")
        .Append("JOINT ON F1.FUNCCODE = JOINT.POSFUNCCODE INNER JOIN ")
        .Append("FUNC F2 ON JOINT.DEVFUNCCODE = F2.FUNCCODE WHERE ")
        .Append("F2.FUNCCODE = CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1) ")
        .Append("WHERE EXISTS (SELECT DISTINCT CP1.WORKORDERSTATUSCODE FROM CALPROCEDURE CP1 INNER JOIN ")
        .Append("FUNC F1 ON CP1.FUNCCODE = F1.FUNCCODE INNER JOIN ")
        .Append("JOINT ON F1.FUNCCODE = JOINT.POSFUNCCODE INNER JOIN ")
        .Append("FUNC F2 ON JOINT.DEVFUNCCODE = F2.FUNCCODE WHERE ")
        .Append("F2.FUNCCODE = CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1)")
      Else
        ' In the SQL Server form the target CALPROCEDURE is named again inside the FROM joins,
        ' which ties each updated row to its joined position procedure CP1.
        .Append("UPDATE CALPROCEDURE SET CALPROCEDURE.WORKORDERSTATUSCODE = CP1.WORKORDERSTATUSCODE FROM CALPROCEDURE AS CP1 INNER JOIN ")
        .Append("FUNC AS F1 ON CP1.FUNCCODE = F1.FUNCCODE INNER JOIN ")
        .Append("JOINT ON F1.FUNCCODE = JOINT.POSFUNCCODE INNER JOIN ")
        .Append("FUNC AS F2 ON JOINT.DEVFUNCCODE = F2.FUNCCODE INNER JOIN ")
        .Append("CALPROCEDURE ON F2.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE CALPROCEDURE.ISACTIVE = 1")
      End If
    End With
    ExecuteConversionSentence(sSQL.ToString, connection, transaction)

    'If Procedure's work order status is not set at this point set the status to 6
    sSQL.Length = 0
    ' This has no ISACTIVE filter, so inactive procedures with a NULL status also get 6. It is the
    ' same SQL for both databases.
    sSQL.Append("UPDATE CALPROCEDURE SET CALPROCEDURE.WORKORDERSTATUSCODE = 6 WHERE WORKORDERSTATUSCODE IS NULL")

    ExecuteConversionSentence(sSQL.ToString, connection, transaction)
  End Sub

  ''' <summary>
  ''' Two phases share one log writer. Phase one copies entities that joined device functions lack.
  ''' Phase two deletes entity rows that repeat another row field for field. Each phase reads its
  ''' full result into a list and closes the reader before running any insert or delete on the same
  ''' connection.
  ''' </summary>
  Private Sub EntityRecordCorrection(ByVal connection As OleDbConnection, _
                                     ByVal transaction As OleDbTransaction)

    Dim sSQL As StringBuilder = New StringBuilder()
    Dim sSQL2 As StringBuilder = New StringBuilder()
    sSQL.Length = 0
    ' Selects entities on position functions (DEVCODE IS NULL, not a template, event class 1, 2 or
    ' 3), one row for each JOINT that links the function to a device function. DEVFUNCCODE becomes
    ' the target of the copy.
    sSQL.Append("SELECT ENTITY.CODE, JOINT.DEVFUNCCODE, ENTITY.ENTITYROLECODE, POSITION.POSID, DEVICE.DEVID, FUNC.NAME ")
    sSQL.Append("FROM ENTITY INNER JOIN FUNC ON ENTITY.FUNCCODE = FUNC.FUNCCODE INNER JOIN ")
    sSQL.Append("JOINT ON FUNC.FUNCCODE = JOINT.POSFUNCCODE INNER JOIN ")
    sSQL.Append("POSITION ON FUNC.POSCODE = POSITION.POSCODE INNER JOIN ")
    sSQL.Append("DEVICE ON JOINT.DEVCODE = DEVICE.DEVCODE ")
    sSQL.Append("WHERE (FUNC.EVENTCLASSCODE = 1 OR FUNC.EVENTCLASSCODE = 2 OR FUNC.EVENTCLASSCODE = 3) AND ")
    sSQL.Append("(FUNC.TEMPLATE IS NULL) AND (FUNC.DEVCODE IS NULL) AND ")
    ' The count covers entities of the same role on any device function joined to this position
    ' function. A row is returned only when that count is 0, so a role already present on any
    ' joined device function is never copied again.
    sSQL.Append("((SELECT COUNT(ENTITY_2.CODE) AS ENTITYCNT ")
    sSQL.Append("FROM ENTITY ENTITY_2 INNER JOIN FUNC FUNC_2 ON ENTITY_2.FUNCCODE = FUNC_2.FUNCCODE INNER JOIN JOINT JOINT_2 ON FUNC_2.FUNCCODE = JOINT_2.DEVFUNCCODE ")
    sSQL.Append("WHERE JOINT_2.POSFUNCCODE = FUNC.FUNCCODE AND ENTITY_2.ENTITYROLECODE = ENTITY.ENTITYROLECODE) = 0)")
    Dim command As OleDbCommand = New OleDbCommand(sSQL.ToString, connection, transaction)

    Dim reader As IDataReader = command.ExecuteReader(CommandBehavior.SingleResult)
    Dim oEntitiesToAdd As New List(Of DevFuncEntity)
    ' Each value goes through ToString before conversion, so a NULL code or role becomes an empty
    ' string and the Integer conversion fails.
    Do While reader.Read
      oEntitiesToAdd.Add(New DevFuncEntity(CType(reader("DEVFUNCCODE").ToString, Integer), _
                                           CType(reader("CODE").ToString, Integer), _
                                           reader("POSID").ToString, _
                                           reader("NAME").ToString, _
                                           reader("DEVID").ToString, _
                                           CType(reader("ENTITYROLECODE").ToString, Integer)))
    Loop
    Dim oFileWriter As StreamWriter = Nothing
    ' The reader is closed before the inserts run, because the same connection is used for them.
    If Not reader.IsClosed Then
      reader.Close()
    End If

    ' The log file is created only when there is something to report, and phase two reuses it if
    ' it is already open.
    If oEntitiesToAdd.Count > 0 Then
      oFileWriter = CreateLogFile(connection, transaction)
      oFileWriter.WriteLine("Following missing device function entities added")
      Dim iCount As Integer = 0
      For Each oEC As DevFuncEntity In oEntitiesToAdd

        iCount = iCount + 1
        ' For roles other than 1, 2 and 10, Entity is Nothing, and VB string concatenation turns
        ' it into an empty string, giving "entity ''" in the log.
        Dim sRowData As String = (iCount.ToString + ". Device ID '" + oEC.DevId + "', entity '" + oEC.Entity +
                                  "' copied from Position ID '" + oEC.PosId + "', function '" + oEC.FuncName + "'")
        oFileWriter.WriteLine(sRowData)
        sSQL2.Length = 0
        sSQL2.Append("INSERT INTO ENTITY (FUNCCODE, ENTITYROLECODE, CATEGORYCODE, QUANTITYCODE, RANGE0, RANGE100, RANGEUNITCODE, DIOMCODE, PTYPECODE, TEMPSCALECODE, ")
        sSQL2.Append("STYPECODE, RJMODECODE, RJVALUE, RJUNITCODE, WIRECOUNTCODE, EXTSTYPECODE, EXTWIRECOUNTCODE, FREQTRIG, FREQAMPLITUDE, TRIGAMPLUNITCODE, WAVEFORMCODE, ")
        sSQL2.Append("REQUIREDRESOLUTION, FREQUENCYDUTYCYCLE, SWITCHINVERTOPENCLOSE, MEASUREMENTCHANNEL, DIGITALINSTRUMENTDATA, CONTACTTYPECODE, DIGITALVARIABLEINDEX) ")
        ' INSERT ... SELECT copies every listed column of the source entity and puts the device
        ' function code, a numeric literal, in place of FUNCCODE. CODE is not in the column list.
        sSQL2.Append("(SELECT " + oEC.DevFuncCode.ToString + ", ENTITYROLECODE, CATEGORYCODE, QUANTITYCODE, RANGE0, RANGE100, RANGEUNITCODE, DIOMCODE, PTYPECODE, TEMPSCALECODE, ")
        sSQL2.Append("STYPECODE, RJMODECODE, RJVALUE, RJUNITCODE, WIRECOUNTCODE, EXTSTYPECODE, EXTWIRECOUNTCODE, FREQTRIG, FREQAMPLITUDE, TRIGAMPLUNITCODE, WAVEFORMCODE, ")
        sSQL2.Append("REQUIREDRESOLUTION, FREQUENCYDUTYCYCLE, SWITCHINVERTOPENCLOSE, MEASUREMENTCHANNEL, DIGITALINSTRUMENTDATA, CONTACTTYPECODE, DIGITALVARIABLEINDEX FROM ENTITY WHERE CODE = ")
        sSQL2.Append(oEC.EntityCode.ToString)
        sSQL2.Append(")")
        ExecuteConversionSentence(sSQL2.ToString, connection, transaction)
      Next
      oFileWriter.WriteLine("")
    End If
    sSQL.Length = 0
    ' This self-join matches entities with equal FUNCCODE and role and equal values in every
    ' listed field, where the other row's CODE is not higher. Each row also matches itself, so
    ' COUNT > 1 means an identical row with a lower code exists.
    sSQL.Append("SELECT ENTITY.FUNCCODE, ENTITY.ENTITYROLECODE, ENTITY.CODE FROM ENTITY INNER JOIN ENTITY ENTITY_2 ON ENTITY.FUNCCODE = ENTITY_2.FUNCCODE AND ENTITY.ENTITYROLECODE = ENTITY_2.ENTITYROLECODE AND ENTITY_2.CODE <= ENTITY.CODE")
    sSQL.Append(CreateEntityFieldQuery("CATEGORYCODE"))
    sSQL.Append(CreateEntityFieldQuery("QUANTITYCODE"))
    sSQL.Append(CreateEntityFieldQuery("RANGE0"))
    sSQL.Append(CreateEntityFieldQuery("RANGE100"))
    sSQL.Append(CreateEntityFieldQuery("RANGEUNITCODE"))
    sSQL.Append(CreateEntityFieldQuery("DIOMCODE"))
    sSQL.Append(CreateEntityFieldQuery("PTYPECODE"))
    sSQL.Append(CreateEntityFieldQuery("TEMPSCALECODE"))
    sSQL.Append(CreateEntityFieldQuery("STYPECODE"))
    sSQL.Append(CreateEntityFieldQuery("RJMODECODE"))
    sSQL.Append(CreateEntityFieldQuery("RJVALUE"))
    sSQL.Append(CreateEntityFieldQuery("RJUNITCODE"))
    sSQL.Append(CreateEntityFieldQuery("WIRECOUNTCODE"))
    sSQL.Append(CreateEntityFieldQuery("EXTSTYPECODE"))
    sSQL.Append(CreateEntityFieldQuery("EXTWIRECOUNTCODE"))
    sSQL.Append(CreateEntityFieldQuery("FREQTRIG"))
    sSQL.Append(CreateEntityFieldQuery("FREQAMPLITUDE"))
    sSQL.Append(CreateEntityFieldQuery("TRIGAMPLUNITCODE"))
    sSQL.Append(CreateEntityFieldQuery("WAVEFORMCODE"))
    sSQL.Append(CreateEntityFieldQuery("REQUIREDRESOLUTION"))
    sSQL.Append(CreateEntityFieldQuery("FREQUENCYDUTYCYCLE"))
    sSQL.Append(CreateEntityFieldQuery("SWITCHINVERTOPENCLOSE"))
    sSQL.Append(CreateEntityFieldQuery("MEASUREMENTCHANNEL"))
    sSQL.Append(CreateEntityFieldQuery("DIGITALINSTRUMENTDATA"))
    sSQL.Append(CreateEntityFieldQuery("CONTACTTYPECODE"))
    sSQL.Append(CreateEntityFieldQuery("DIGITALVARIABLEINDEX"))
    sSQL.Append(" GROUP BY ENTITY.FUNCCODE, ENTITY.ENTITYROLECODE, ENTITY.CODE HAVING (COUNT(ENTITY.ENTITYROLECODE) > 1) ORDER BY ENTITY.FUNCCODE, ENTITY.ENTITYROLECODE")
    command = New OleDbCommand(sSQL.ToString, connection, transaction)
    reader = command.ExecuteReader(CommandBehavior.SingleResult)
    ' The function and role of the last row read.
    Dim iFuncCode As Integer = 0
    Dim iEntityRole As Integer = 0
    Dim oDuplicateEntities As New List(Of Integer)
    Do While reader.Read
      ' Every returned row has an identical row with a lower code, so it is collected for
      ' deletion. The lowest code of each identical set is kept.
      oDuplicateEntities.Add(CType(reader("CODE"), Integer))
      iFuncCode = CInt(reader("FUNCCODE"))
      iEntityRole = CInt(reader("ENTITYROLECODE"))
    Loop
    If Not reader.IsClosed Then
      reader.Close()
    End If

    If oDuplicateEntities.Count > 0 Then
      ' The writer is opened here only if phase one found nothing to copy.
      If oFileWriter Is Nothing Then
        oFileWriter = CreateLogFile(connection, transaction)
      End If
      oFileWriter.WriteLine("Duplicate entity rows deleted from following functions")
      Dim oSQL As New StringBuilder()
      Dim iCount As Integer = 0

      For Each ec As Integer In oDuplicateEntities
        iCount = iCount + 1
        ' The row is described before it is deleted, because GetReferenceForDeletedEntity looks it
        ' up by CODE and would find nothing afterwards.
        oFileWriter.WriteLine(iCount.ToString + ". " + GetReferenceForDeletedEntity(ec, connection, transaction))
        oSQL.Length = 0
        oSQL.Append("DELETE ENTITY WHERE CODE = ")
        oSQL.Append(ec.ToString)
        ExecuteConversionSentence(oSQL.ToString, connection, transaction)
      Next
    End If

    ' The writer is flushed and closed only when one of the phases opened it.
    If Not oFileWriter Is Nothing Then
      oFileWriter.Flush()
      oFileWriter.Close()
    End If
  End Sub

  ''' <summary>
  ''' Creates a new log file in _sUserAppPath and writes a header line with the database name and
  ''' application version, then returns the open writer. The caller must close it. File.CreateText
  ''' overwrites a file of the same name, and the name is precise only to the second.
  ''' </summary>
  Private Function CreateLogFile(ByVal connection As OleDbConnection, _
                                 ByVal transaction As OleDbTransaction) As IO.StreamWriter
    Dim sSQL As New StringBuilder()
    Dim reader As IDataReader = Nothing

    Dim oFileWriter As StreamWriter = File.CreateText(System.IO.Path.Combine(_sUserAppPath, "ELVILIXFunctionEntityCorrectionLog_" + Now.ToString("yyyyMMddHHmmss") + ".txt"))

    Dim sDbName As String = ""
    sSQL.Length = 0
    sSQL.Append("SELECT DBNAME FROM INFO")
    Dim command As OleDbCommand = New OleDbCommand(sSQL.ToString, connection, transaction)
    reader = command.ExecuteReader(CommandBehavior.SingleResult)
    ' INFO is read for its first row only. If the table has no row, the header shows an empty
    ' database name.
    If reader.Read Then
      sDbName = reader("DBNAME").ToString
    End If
    If Not reader.IsClosed Then
      reader.Close()
    End If

    oFileWriter.WriteLine("Database '" + sDbName + "' converted by ELVILIX Version " + My.Application.Info.Version.ToString & ", " + Now.ToString)
    oFileWriter.WriteLine("")

    Return oFileWriter
  End Function

  ''' <summary>
  ''' Builds a readable description of one entity row by its CODE. For example, POSID 'P1', function
  ''' 'F' and role 10 give "Position ID 'P1', function 'F', entity 'Supply'". An unknown CODE
  ''' returns an empty string.
  ''' </summary>
  Private Function GetReferenceForDeletedEntity(ByVal ecCode As Integer, _
                                                ByVal connection As OleDbConnection, _
                                                ByVal transaction As OleDbTransaction) As String
    Dim sRet As String = ""
    Dim sSQL As New StringBuilder()

    sSQL.Length = 0
    sSQL.Append("SELECT ENTITY.CODE, ENTITY.ENTITYROLECODE, FUNC.NAME, POSITION.POSID, DEVICE.DEVID FROM ENTITY INNER JOIN ")
    ' LEFT OUTER JOINs keep the row when the function has no position or no device, so the
    ' description can still name the function.
    sSQL.Append("FUNC ON ENTITY.FUNCCODE = FUNC.FUNCCODE LEFT OUTER JOIN ")
    sSQL.Append("POSITION ON FUNC.POSCODE = POSITION.POSCODE LEFT OUTER JOIN ")
    sSQL.Append("DEVICE ON FUNC.DEVCODE = DEVICE.DEVCODE WHERE (ENTITY.CODE = ")
    sSQL.Append(ecCode.ToString)
    sSQL.Append(")")

    Dim command As OleDbCommand = New OleDbCommand(sSQL.ToString, connection, transaction)

    Dim reader As IDataReader = command.ExecuteReader(CommandBehavior.SingleResult)
    If reader.Read Then
      ' A position ID takes precedence over a device ID. If both are NULL, the result starts
      ' directly with ", function".
      If reader("POSID") Is DBNull.Value Then
        If Not reader("DEVID") Is DBNull.Value Then
          sRet = "Device ID '" + reader("DEVID").ToString + "'"
        End If
      Else
        sRet = "Position ID '" + reader("POSID").ToString + "'"
      End If
      sRet = sRet + ", function '" + reader("NAME").ToString + "'"
      ' Only roles 1, 2 and 10 add an entity part, and any other role leaves the text without one.
      Select Case CType(reader("ENTITYROLECODE"), Integer)
        Case 1
          sRet = sRet + ", entity 'Input'"
        Case 2
          sRet = sRet + ", entity 'Output´'"
        Case 10
          sRet = sRet + ", entity 'Supply'"
        Case Else
          'Do nothing
      End Select
    End If

    If Not reader.IsClosed Then
      reader.Close()
    End If

    Return sRet
  End Function

  ''' <summary>
  ''' Returns one extra ON-clause condition for the duplicate self-join, where two NULLs count as
  ''' equal, since NULL = NULL is not true in SQL. For example, "RANGE0" gives " AND (ENTITY.RANGE0=
  ''' ENTITY_2.RANGE0 OR (ENTITY.RANGE0 IS NULL AND ENTITY_2.RANGE0 IS NULL))". The leading AND lets
  ''' calls be appended one after another.
  ''' </summary>
  Private Function CreateEntityFieldQuery(ByVal sField As String) As String
    Return " AND (ENTITY." + sField + "= ENTITY_2." + sField + " OR (ENTITY." + sField + " IS NULL AND ENTITY_2." + sField + " IS NULL))"
  End Function

  ''' <summary>
  ''' Turns automatic code generation on or off for a table. On Oracle the name is used as a trigger
  ''' name. On SQL Server, enabled=True maps to IDENTITY_INSERT OFF (the database generates codes),
  ''' and False maps to ON (explicit codes are accepted). SQL Server allows IDENTITY_INSERT ON for
  ''' only one table per session at a time, so calls must turn it off again before switching tables.
  ''' </summary>
  Private Sub SystemCodeGenerationSetting(ByVal table As String, ByVal enabled As Boolean, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
    Dim sSql As String = ""
    If IsOracle Then
      sSql = "ALTER TRIGGER " & table
      If enabled Then
        sSql &= " ENABLE"
      Else
        sSql &= " DISABLE"
      End If
    Else
      sSql = "SET IDENTITY_INSERT " & table
      If enabled Then
        sSql &= " OFF"
      Else
        sSql &= " ON"
      End If
    End If
    ExecuteConversionSentence(sSql, connection, transaction)
  End Sub
#End Region
#End Region

#Region "Inner classes"

  Private Structure EntityResolution
    Public repeatCode As Integer
    Public RequiredResolution As Double
  End Structure

  Private Structure RepeatData
    Dim repeatCode As Integer
    Dim inCalTemp As QuantityValue
    Dim outCalTemp As QuantityValue
    Dim RJTemp As QuantityValue
  End Structure

  Private Class Funct
    Friend FuncCode As Integer
    Friend ChannelNumber As Integer
  End Class

  Public Class CheckItem
    Public Id As String
    Public Description As String
    Public Sub New(ByVal id As String, ByVal description As String)
      Me.Id = id
      Me.Description = description
    End Sub
  End Class

  Private Structure ProcLoopSupply
    Public ProcCode As Integer
    Public LoopSupply As Integer
  End Structure

  Private Structure XMLDocLink
    Public Code As Integer
    Public XMLPATH As String
  End Structure

  ''' <summary>
  ''' Holds one row from the missing-entity query: the device function that will receive the copy,
  ''' the source entity CODE, and the names used in the log line.
  ''' </summary>
  Private Class DevFuncEntity
    Public DevFuncCode As Integer
    Public EntityCode As Integer
    Public PosId As String
    Public DevId As String
    Public FuncName As String
    Public Entity As String

    Public Sub New(ByVal funcCode As Integer, _
                   ByVal entityCode As Integer, _
                   ByVal posid As String, _
                   ByVal funcName As String, _
                   ByVal devid As String, _
                   ByVal entityRole As Integer)
      Me.DevFuncCode = funcCode
      Me.EntityCode = entityCode
      Me.PosId = posid
      Me.DevId = devid
      Me.FuncName = funcName
      ' Only roles 1, 2 and 10 map to a label. For any other role, Entity stays Nothing.
      Select Case entityRole
        Case 1
          Me.Entity = "Input"
        Case 2
          Me.Entity = "Output"
        Case 10
          Me.Entity = "Supply"
        Case Else
          'Do nothing
      End Select

    End Sub
  End Class

#Region "ReportList class"
  ''' <summary>
  ''' A property bag with a parameterless constructor and a constructor that sets all five
  ''' properties. The typeCode argument is stored in Rtypecode and description is stored in Desc.
  ''' </summary>
  Public Class reportList

    Public Property Code As Integer

    Public Property Rtypecode As Integer

    Public Property Name As String

    Public Property Desc As String

    Public Property LayoutData As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal code As Integer, ByVal typeCode As Integer, ByVal name As String, ByVal description As String, ByVal layoutData As String)

      Me.Code = code
      Me.Rtypecode = typeCode
      Me.Name = name
      Me.Desc = description
      Me.LayoutData = layoutData
    End Sub
  End Class

#End Region

#End Region


End Class
