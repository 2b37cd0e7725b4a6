' Upgrades a database by inserting a fixed set of standard range rows and then correcting the
' error settings of four existing STDRANGE rows. Both steps run on the connection and transaction
' passed in, so they succeed or fail as one unit with whatever else the caller runs in that
' transaction. The inserts go through StdRangeAdd with a comma-separated value list and a label,
' and the corrections go through ExecuteConversionSentence with literal SQL. The progress bar is
' advanced only after every statement has run without an exception.
Option Strict On
Imports DbBase = FensaVik.ModuleDbModelVarious
Imports System.Data.OleDb
Imports ValleRo
Imports ValtaRa
Imports PrivoTia
Imports DbEntityDataDefComplex = PrivoTia.ModuleEntityDataExtension


Partial Public Class DbhDBConversion
   Inherits DbhBase

   ''' <summary>
   ''' Needs an open connection and an active transaction from the caller; each insert and update is
   ''' issued on them in the order written, and nothing here commits or rolls back.
   ''' </summary>
   Private Sub ConvertToVersion_1_25(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
      Try


         Dim measured As String = "measured"
         Dim sourced As String = "sourced"

         ' The two strings become the suffix of every label below, so the stored labels depend on
         ' the text returned for these keys rather than on the literals assigned just above.
         measured = uiText.GetUniversalText("DBconv_spec_measured", "measured")
         sourced = uiText.GetUniversalText("DBconv_spec_sourced", "sourced")

         ' Rows come in groups of four that share the second field: two with fifth field -1 and a
         ' "measured" label, two with -2 and a "sourced" label, each pair paired by first value
         ' such as -501 and -500 in this group.
         StdRangeAdd("-501, -50, ?, -1, -1, 0.168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/" + measured, connection, transaction)
         ' The cph row's sixth and seventh fields are 60 times the cpm row's (0.168 × 60 = 10.08
         ' and 3000000 × 60 = 180000000), and its eighth field is -8 where the cpm row has -9.
         StdRangeAdd("-501, -50, ?, -1, -1, 10.08, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/" + measured, connection, transaction)
         ' The sourced cpm lower value 0.0168 is one tenth of the measured 0.168, and its cph
         ' partner 1.008 is again 60 times it.
         StdRangeAdd("-500, -50, ?, -1, -2, 0.0168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/" + sourced, connection, transaction)
         StdRangeAdd("-500, -50, ?, -1, -2, 1.008, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/" + sourced, connection, transaction)

         ' Identical to the -50 group except for the code -60 and 0.02 instead of 0.01 in the
         ' twenty-third field.
         StdRangeAdd("-601, -60, ?, -1, -1, 0.168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.02, 2, 1, 0", "cpm/" + measured, connection, transaction)
         StdRangeAdd("-601, -60, ?, -1, -1, 10.08, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.02, 2, 1, 0", "cph/" + measured, connection, transaction)
         StdRangeAdd("-600, -60, ?, -1, -2, 0.0168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.02, 2, 1, 0", "cpm/" + sourced, connection, transaction)
         StdRangeAdd("-600, -60, ?, -1, -2, 1.008, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.02, 2, 1, 0", "cph/" + sourced, connection, transaction)

         StdRangeAdd("-701, -70, ?, -1, -1, 0.168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/" + measured, connection, transaction)
         StdRangeAdd("-701, -70, ?, -1, -1, 10.08, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/" + measured, connection, transaction)
         StdRangeAdd("-700, -70, ?, -1, -2, 0.0168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/" + sourced, connection, transaction)
         StdRangeAdd("-700, -70, ?, -1, -2, 1.008, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/" + sourced, connection, transaction)

         StdRangeAdd("-801, -80, ?, -1, -1, 0.168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/" + measured, connection, transaction)
         StdRangeAdd("-801, -80, ?, -1, -1, 10.08, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/" + measured, connection, transaction)
         StdRangeAdd("-800, -80, ?, -1, -2, 0.0168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/" + sourced, connection, transaction)
         StdRangeAdd("-800, -80, ?, -1, -2, 1.008, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/" + sourced, connection, transaction)

         ' From this group on, the eighteenth and nineteenth fields are NULL instead of 0.001 and
         ' 3, and the label repeats the sixth and seventh fields, such as "0.162-3000000", between
         ' unit and suffix.
         StdRangeAdd("-900, -90, ?, -1, -1, 0.162, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/0.162-3000000/" + measured, connection, transaction)
         StdRangeAdd("-900, -90, ?, -1, -1, 9.72, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/9.72-180000000/" + measured, connection, transaction)
         ' Here the sourced rows use their own span 0.03 to 600000, and the cph row again
         ' multiplies both ends by 60 to give 1.8 and 36000000.
         StdRangeAdd("-901, -90, ?, -1, -2, 0.03, 600000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/0.03-600000/" + sourced, connection, transaction)
         StdRangeAdd("-901, -90, ?, -1, -2, 1.8, 36000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/1.8-36000000/" + sourced, connection, transaction)

         StdRangeAdd("-950, -97, ?, -1, -1, 0.162, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/0.162-3000000/" + measured, connection, transaction)
         StdRangeAdd("-950, -97, ?, -1, -1, 9.72, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/9.72-180000000/" + measured, connection, transaction)
         StdRangeAdd("-951, -97, ?, -1, -2, 0.03, 600000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/0.03-600000/" + sourced, connection, transaction)
         StdRangeAdd("-951, -97, ?, -1, -2, 1.8, 36000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/1.8-36000000/" + sourced, connection, transaction)

         StdRangeAdd("-980, -98, ?, -1, -1, 0.162, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/0.162-3000000/" + measured, connection, transaction)
         StdRangeAdd("-980, -98, ?, -1, -1, 9.72, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/9.72-180000000/" + measured, connection, transaction)
         StdRangeAdd("-981, -98, ?, -1, -2, 0.03, 600000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/0.03-600000/" + sourced, connection, transaction)
         StdRangeAdd("-981, -98, ?, -1, -2, 1.8, 36000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, NULL, NULL, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/1.8-36000000/" + sourced, connection, transaction)

         ' Repeats the values of the -50 group under codes -9001, -9000 and -900.
         StdRangeAdd("-9001, -900, ?, -1, -1, 0.168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/" + measured, connection, transaction)
         StdRangeAdd("-9001, -900, ?, -1, -1, 10.08, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/" + measured, connection, transaction)
         StdRangeAdd("-9000, -900, ?, -1, -2, 0.0168, 3000000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cpm/" + sourced, connection, transaction)
         StdRangeAdd("-9000, -900, ?, -1, -2, 1.008, 180000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, NULL, NULL, 0.01, 2, 1, 0", "cph/" + sourced, connection, transaction)

         ' Each module model code gets two rows, found by its RANGE0 and RANGE100 pair; the row
         ' from -200 to 0 keeps only a base error and has its relative error cleared to NULL.
         ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=0.016,BASEERRORRESOLUTION=3,RELATIVEERROR=NULL,RELATIVEERRORRESOLUTION=NULL WHERE (MODULEMODELCODE=-13015 AND RANGE0=-200 AND RANGE100=0)", connection, transaction)
         ' The row from 0 upward also gets a relative error; for -13015 it is 0.002 at resolution
         ' 3, and for -13016 below it is 0.0013 at resolution 4.
         ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=0.016,BASEERRORRESOLUTION=3,RELATIVEERROR=0.002,RELATIVEERRORRESOLUTION=3 WHERE (MODULEMODELCODE=-13015 AND RANGE0=0 AND RANGE100=420)", connection, transaction)
         ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=0.016,BASEERRORRESOLUTION=3,RELATIVEERROR=NULL,RELATIVEERRORRESOLUTION=NULL WHERE (MODULEMODELCODE=-13016 AND RANGE0=-200 AND RANGE100=0)", connection, transaction)
         ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=0.016,BASEERRORRESOLUTION=3,RELATIVEERROR=0.0013,RELATIVEERRORRESOLUTION=4 WHERE (MODULEMODELCODE=-13016 AND RANGE0=0 AND RANGE100=660)", connection, transaction)

         ' Reached only when no insert or update has thrown, so 35 is reported only for a
         ' conversion step that fully ran.
         _updateProgressBar(35)

      Catch ex As Exception
         ' Throw with no argument passes on the original exception and its stack trace, leaving
         ' the caller that owns the transaction to decide what happens to the rows already
         ' written.
         Throw
      End Try
   End Sub

End Class
