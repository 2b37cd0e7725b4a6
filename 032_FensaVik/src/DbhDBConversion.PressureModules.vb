' Upgrades the database schema and data to version 1.28 inside the caller's connection and
' transaction. It first repoints ten report text links to labels on the ResultSummaryUI1 form. It
' then adds two pressure module models, links each to the same -1400 parent through CALMODMODEL,
' and adds an absolute and a gauge standard range for each. Progress is reported at 53 and 60, and
' UpdateErrorResolutionValues runs last.
Option Explicit On

Imports ValleRo.CalibrationPointTypes
Imports ValtaRa.talbedexAppDataFieldDefs
Imports AldeNex
Imports System.Data.OleDb
Imports ValleRo


Partial Public Class DbhDBConversion
    Inherits DbhBase


    ''' <summary>
    ''' The steps share the caller's transaction, so a failure anywhere leaves it to the caller to
    ''' roll back.
    ''' </summary>
    Private Sub ConvertToVersion_1_28(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)

        ' An exception in any of these updates is passed on to the caller, and the module and
        ' range steps below do not run.
        Try
            'now for LANGUAGETEXTS they have been changed from INSTALLATION to FORMS
            'rather than changes the columns to form, and the textid to be conpound (formid, ui elementid)
            'we will set the form to ResultSummaryUI1 (our best guess)

            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE1' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR1'", connection, transaction)
            ' Suffixes 1 to 10 map one to one, so SCALEREJECTIFERROR7 is pointed at lblMPE7.
            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE2' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR2'", connection, transaction)
            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE3' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR3'", connection, transaction)
            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE4' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR4'", connection, transaction)
            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE5' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR5'", connection, transaction)
            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE6' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR6'", connection, transaction)
            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE7' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR7'", connection, transaction)
            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE8' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR8'", connection, transaction)
            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE9' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR9'", connection, transaction)
            ExecuteConversionSentence("UPDATE REPORTTEXTLINK SET LANGUAGEFILEPATH= '/CLIENT_SIDE/FORMS/ResultSummaryUI1/lblMPE10' WHERE REPORTVARIABLEPATH = 'Procedure.SCALEREJECTIFERROR10'", connection, transaction)

        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace.
            Throw
        End Try

        ' Reports 53 once the text link updates above have succeeded.
        _updateProgressBar.Invoke(53)

        'Incorporate new mc6c module pressure
        Call SystemCodeGenerationSetting("MODULEMODEL", False, connection, transaction)

        ' Both models get the same text key and default as their display name. The leading -14021
        ' and -14022 are the keys that the CALMODMODEL and STDRANGE rows below reuse.
        InsertModuleModel(uiText.GetUniversalText("DBconv_MC6_PressureMod", "MC6 Pressure Module"), "-14021, 'P250', ?, 'P250', 256, 0, 1, 0)", connection, transaction)
        InsertModuleModel(uiText.GetUniversalText("DBconv_MC6_PressureMod", "MC6 Pressure Module"), "-14022, 'P600', ?, 'P600', 256, 0, 1, 0)", connection, transaction)

        ' Code generation is switched back on only after both models exist.
        Call SystemCodeGenerationSetting("MODULEMODEL", True, connection, transaction)

        ' The pairs of ids must match models inserted above.
        Insert_CALMODMODEL("-1400,-14021", connection, transaction)
        Insert_CALMODMODEL("-1400,-14022", connection, transaction)

        'STDRANGE defaults

        StdRangeAdd("-14021, -1400, ?, -2, -1, 100, 25100, -21, 4, NULL, NULL, NULL, NULL, -10, 45, 15, 35, 0.001, 3, -10, 3.8, 1, 0.04, 2, 1, 0", "P250/abs", connection, transaction)
        ' The absolute range runs from 100 to 25100 and the gauge range from 0 to 25000, so both
        ' span 25000. The ninth value is 4 for absolute and 1 for gauge.
        StdRangeAdd("-14021, -1400, ?, -2, -1, 0, 25000, -21, 1, NULL, NULL, NULL, NULL, -10, 45, 15, 35, 0.001, 3, -10, 3.75, 2, 0.04, 2, 1, 0", "P250/g", connection, transaction)
        ' P600 follows the same pattern: 100 to 60100 absolute, 0 to 60000 gauge.
        StdRangeAdd("-14022, -1400, ?, -2, -1, 100, 60100, -21, 4, NULL, NULL, NULL, NULL, -10, 45, 15, 35, 0.001, 3, -10, 9.05, 2, 0.04, 2, 1, 0", "P600/abs", connection, transaction)
        StdRangeAdd("-14022, -1400, ?, -2, -1, 0, 60000, -21, 1, NULL, NULL, NULL, NULL, -10, 45, 15, 35, 0.001, 3, -10, 9, 0, 0.04, 2, 1, 0", "P600/g", connection, transaction)

        ' Reported only after all four ranges are added.
        _updateProgressBar.Invoke(60)

        ' Runs after the new ranges exist, so they fall within its update.
        UpdateErrorResolutionValues(connection, transaction)

    End Sub

End Class
