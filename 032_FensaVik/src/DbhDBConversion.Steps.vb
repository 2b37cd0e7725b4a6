Imports System.Data.OleDb

''' <summary>
''' The conversion steps that ConvertDatabase calls between its other steps. Each adds its columns
''' to CALPROCEDURE and to CALPROCEDUREHISTORY, whose rows keep the procedure as it was at each
''' calibration, in the types the neighbouring steps use for SQL Server and for Oracle.
''' </summary>
Partial Public Class DbhDBConversion

    ''' <summary>
    ''' Step 1.14 runs on the transaction ConvertDatabase passes in and hands that transaction on
    ''' through _transaction, which ConvertDatabase takes over after this step.
    ''' </summary>
    Private Sub ConvertToVersion_1_14(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Me._transaction = transaction
        _updateProgressBar(5)
    End Sub

    ''' <summary>
    ''' Step 1.24: the loop supply of the input side and the reference side of a procedure.
    ''' INPUTLOOPSUPPLYCODE refers to LOOPSUPPLY as LOOPSUPPLYCODE does.
    ''' </summary>
    Private Sub ConvertToVersion_1_24(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        For Each table As String In New String() {"CALPROCEDURE", "CALPROCEDUREHISTORY"}
            If Helpers.IsOracle Then
                ExecuteConversionSentence("ALTER TABLE " & table & " ADD INPUTLOOPSUPPLYCODE NUMBER(10) ADD REFERENCESIDECODE NUMBER(10)", connection, transaction)
            Else
                ExecuteConversionSentence("ALTER TABLE " & table & " ADD INPUTLOOPSUPPLYCODE int, REFERENCESIDECODE int", connection, transaction)
            End If
        Next
        ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROC_INPUTLOOPSUPPLY FOREIGN KEY(INPUTLOOPSUPPLYCODE) REFERENCES LOOPSUPPLY(CODE)", connection, transaction)
        _updateProgressBar(30)
    End Sub

    ''' <summary>
    ''' Step 1.26: the weighing-instrument limits of the USP 41 repeatability test and the
    ''' resolutions they are shown with.
    ''' </summary>
    Private Sub ConvertToVersion_1_26(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        For Each table As String In New String() {"CALPROCEDURE", "CALPROCEDUREHISTORY"}
            If Helpers.IsOracle Then
                ExecuteConversionSentence("ALTER TABLE " & table & " ADD SCAMINWEIGHTUNCERTLIMITRESOL NUMBER(10) ADD USP41REPEATABILITY NUMBER(3) " & _
                                          "ADD SCAREPACCURACYLIMIT FLOAT(53) ADD SCAREPACCURACYLIMITRESOL NUMBER(10) " & _
                                          "ADD SCASTDREPLACEMENTFACTOR FLOAT(53) ADD SCASTDREPLACEMENTFACTORRESOL NUMBER(10)", connection, transaction)
            Else
                ExecuteConversionSentence("ALTER TABLE " & table & " ADD SCAMINWEIGHTUNCERTLIMITRESOL int, USP41REPEATABILITY tinyint, " & _
                                          "SCAREPACCURACYLIMIT float, SCAREPACCURACYLIMITRESOL int, " & _
                                          "SCASTDREPLACEMENTFACTOR float, SCASTDREPLACEMENTFACTORRESOL int", connection, transaction)
            End If
        Next
        _updateProgressBar(40)
    End Sub

    ''' <summary>
    ''' Step 1.27: whether a calibration with an overdue calibrator is rejected.
    ''' </summary>
    Private Sub ConvertToVersion_1_27(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        For Each table As String In New String() {"CALPROCEDURE", "CALPROCEDUREHISTORY"}
            If Helpers.IsOracle Then
                ExecuteConversionSentence("ALTER TABLE " & table & " ADD REJECTIFCALIBRATOROVERDUE NUMBER(3)", connection, transaction)
            Else
                ExecuteConversionSentence("ALTER TABLE " & table & " ADD REJECTIFCALIBRATOROVERDUE tinyint", connection, transaction)
            End If
        Next
        _updateProgressBar(45)
    End Sub

End Class
