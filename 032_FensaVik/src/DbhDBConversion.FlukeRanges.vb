' Adds a database conversion step that registers two pressure module models and their calibration
' ranges, along with helpers that delete or reassign STDRANGE rows for one module model. Each
' method builds SQL text in a StringBuilder and passes it to ExecuteConversionSentence, together
' with the shared connection and the optional transaction. ConvertToVersion_1_17 has to keep its
' order. It inserts the module models first, then the calibrator–module links, then the ranges
' that refer to both. Any exception goes back to the caller.
Imports ValleRo
Imports ValtaRa
Imports System.Text
Imports ValleRoExt.ExtensionMethods
Imports System.Data.OleDb
Imports AldeNex
Imports System
Imports GallaVik
Imports System.Security.Permissions

Partial Public Class DbhDBConversion
    Inherits DbhBase

    ''' <summary>
    ''' Deletes this module model's ranges whose calibrator code is -700. The integer code is
    ''' concatenated straight into the WHERE clause.
    ''' </summary>
    Private Sub STDRANGE_DeleteFlukeRange(ByVal lModuleModelCode As Integer, _
                                          ByVal connection As System.Data.OleDb.OleDbConnection, _
                                          Optional ByVal transaction As OleDbTransaction = Nothing)
        Dim strSQL As New StringBuilder
        strSQL.Length = 0
        With strSQL
            .Append("DELETE FROM STDRANGE ")
            .Append("WHERE (STDRANGE.MODULEMODELCODE = " + lModuleModelCode.ToString() + " AND STDRANGE.CALIBRATORMODELCODE = -700) ")
        End With
        ExecuteConversionSentence(strSQL.ToString(), connection, transaction)
    End Sub

    ''' <summary>
    ''' Keeps this module's ranges with calibrator code -200 but moves them to calibrator code 0
    ''' rather than deleting them.
    ''' </summary>
    Private Sub STDRANGE_ModifyFlukeRange(ByVal lModuleModelCode As Integer, _
                                          ByVal connection As System.Data.OleDb.OleDbConnection, _
                                          Optional ByVal transaction As OleDbTransaction = Nothing)
        Dim strSQL As New StringBuilder
        strSQL.Length = 0
        With strSQL
            .Append("UPDATE STDRANGE SET STDRANGE.CALIBRATORMODELCODE = 0")
            .Append(" WHERE (STDRANGE.MODULEMODELCODE = " + lModuleModelCode.ToString() + " AND STDRANGE.CALIBRATORMODELCODE = -200)")
        End With
        ExecuteConversionSentence(strSQL.ToString(), connection, transaction)
    End Sub

    Private Sub ConvertToVersion_1_17(ByVal connection As System.Data.OleDb.OleDbConnection, Optional ByVal transaction As OleDbTransaction = Nothing)
        Dim strSQL As New StringBuilder
        Try
            Dim InsertModulemodelText As String
            ' Turns off automatic code generation for MODULEMODEL so the explicit negative codes
            ' -823 and -824 can be inserted. It is turned back on once both inserts are done.
            SystemCodeGenerationSetting("MODULEMODEL", False, connection, transaction)
            ' On Oracle the EXTERNAL column name is written bare. The other branch puts it in
            ' brackets, which is the only difference between the two column lists.
            If (ValleRo.Helpers.IsOracle) Then
                InsertModulemodelText = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE,EXTERNAL,MANUFCODE,REMOVED) " & _
                    " VALUES("
            Else
                InsertModulemodelText = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE,[EXTERNAL],MANUFCODE,REMOVED) " & _
                    " VALUES("
            End If
            strSQL.Length = 0
            With strSQL
                .Append(InsertModulemodelText)
                .Append("-823,'PM250','MC5P PM250 Pressure Module','PM250',256,0,1,0")
                .Append(")")
            End With
            ExecuteConversionSentence(strSQL.ToString(), connection, transaction)


            If (ValleRo.Helpers.IsOracle) Then
                InsertModulemodelText = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE,EXTERNAL,MANUFCODE,REMOVED) " & _
                    " VALUES("
            Else
                InsertModulemodelText = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE,[EXTERNAL],MANUFCODE,REMOVED) " & _
                    " VALUES("
            End If
            strSQL.Length = 0
            With strSQL
                .Append(InsertModulemodelText)
                .Append("-824,'PM600','MC5P PM600 Pressure Module','PM600',256,0,1,0")
                .Append(")")
            End With
            ExecuteConversionSentence(strSQL.ToString(), connection, transaction)
            SystemCodeGenerationSetting("MODULEMODEL", True, connection, transaction)

            ' Links calibrator model -80 to each new module model, and the range rows below refer
            ' to those same pairs.
            Insert_CALMODMODEL("-80,-823", connection, transaction)
            Insert_CALMODMODEL("-80,-824", connection, transaction)

            ' Adds a gauge range and an absolute range for each module. The absolute ranges are
            ' the gauge spans moved up by 100: PM250 goes from 0–25000 to 100–25100, and PM600
            ' from 0–60000 to 100–60100.
            StdRangeAdd("-823,-80,?,-2,-1,0,25000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,3.75,2,0.04,2,1,0", "PM250/g", connection, transaction)
            StdRangeAdd("-823,-80,?,-2,-1,100,25100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,3.75,2,0.04,2,1,0", "PM250/abs", connection, transaction)
            StdRangeAdd("-824,-80,?,-2,-1,0,60000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,9,0,0.04,2,1,0", "PM600/g", connection, transaction)
            StdRangeAdd("-824,-80,?,-2,-1,100,60100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,9,0,0.04,2,1,0", "PM600/abs", connection, transaction)
            ' Removes the links between calibrator -80 and module models -104 through -100, with
            ' both bounds included.
            ExecuteConversionSentence("DELETE FROM CALMODMODEL WHERE ((CALMODELCODE = -80) AND (MODMODELCODE <= -100) AND (MODMODELCODE >= -104))", connection, transaction)
            _updateProgressBar(12)
        Catch ex As Exception
            ' A bare Throw rethrows the same exception and keeps its original stack trace.
            Throw

        End Try

    End Sub

End Class
