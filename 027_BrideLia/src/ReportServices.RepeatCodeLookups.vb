' Reads instrument codes and scaling ranges for a given repeat code, using OleDb commands held on
' the component and pointed at the caller's connection before each run. The code lookup keeps the
' first matching row, then a second command resolves a procedure code for each nonzero function
' code. The range lookup fills ranges owned by the caller and returns the rounding mode used to
' parse them. Both methods cast the connection to OleDbConnection, so any other connection type
' fails at the cast.
Imports System.Data.OleDb

Imports CytaTor
Imports ValtaRa
Imports WelmeRex
Imports WelmeRexExt
Imports PrivoTia
Imports FensaVik
Imports ElreTix
Imports AldeNex
Imports ValleRo
Imports SelsaRel

Partial Public Class ReportServices
  Inherits System.ComponentModel.Component
  Implements IReportServices

#Region "Component Designer generated code "
#End Region

  ''' <summary>
  ''' Zero in any field means the code was absent or NULL in the database, and the procedure lookups
  ''' below rely on that to skip work.
  ''' </summary>
  Private Class InstrumentCodes
    Public PosCode As Integer = 0
    Public DevCode As Integer = 0
    Public PosFuncCode As Integer = 0
    Public DevFuncCode As Integer = 0
    Public PosFuncProcCode As Integer = 0
    Public DevFuncProcCode As Integer = 0
    Public EventCode As Integer = 0
  End Class

  Private Function GetInstrumentCodesByRepeatCode(ByVal repeatCode As Integer, ByVal connection As IDbConnection) As InstrumentCodes
    Dim res As New InstrumentCodes()
    Me.cmdSelectInstrumentCodeByRepeatCode.TalbedexDbSetDbInfo(CType(connection, OleDb.OleDbConnection), Nothing)
    CType(Me.cmdSelectInstrumentCodeByRepeatCode.Parameters("CODE"), IDataParameter).Value = repeatCode

    Dim reader As IDataReader = Me.cmdSelectInstrumentCodeByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)
    If reader.Read() Then
      If reader("POSCODE") IsNot DBNull.Value Then res.PosCode = CType(reader("POSCODE"), Integer)
      If reader("DEVCODE") IsNot DBNull.Value Then res.DevCode = CType(reader("DEVCODE"), Integer)
      If reader("POSFUNCCODE") IsNot DBNull.Value Then res.PosFuncCode = CType(reader("POSFUNCCODE"), Integer)
      If reader("DEVFUNCCODE") IsNot DBNull.Value Then res.DevFuncCode = CType(reader("DEVFUNCCODE"), Integer)
      If reader("EVENTCODE") IsNot DBNull.Value Then res.EventCode = CType(reader("EVENTCODE"), Integer)

      ' Only the first row counts, and any further rows are read and ignored before the reader is
      ' closed.
      While reader.Read() 'discard other rows
      End While

    End If
    If Not reader.IsClosed Then reader.Close()

    ' If no row matches, CInt(Nothing) gives 0. A NULL result or a failing query throws and is
    ' swallowed, which leaves the procedure code at 0.
    Try
      If res.PosFuncCode <> 0 Then
        Me.cmdGetProcCodeByFuncCode.TalbedexDbSetDbInfo(DirectCast(connection, OleDb.OleDbConnection), Nothing)
        DirectCast(Me.cmdGetProcCodeByFuncCode.Parameters("FUNCCODE"), IDataParameter).Value = res.PosFuncCode
        res.PosFuncProcCode = CInt(Me.cmdGetProcCodeByFuncCode.ExecuteScalar)
      End If

    Catch
    End Try

    ' Reuses the command and parameter from above with a new value, so each lookup's result
    ' depends only on its own function code.
    Try
      If res.DevFuncCode <> 0 Then
        Me.cmdGetProcCodeByFuncCode.TalbedexDbSetDbInfo(DirectCast(connection, OleDb.OleDbConnection), Nothing)
        DirectCast(Me.cmdGetProcCodeByFuncCode.Parameters("FUNCCODE"), IDataParameter).Value = res.DevFuncCode
        res.DevFuncProcCode = CInt(Me.cmdGetProcCodeByFuncCode.ExecuteScalar)
      End If
    Catch
    End Try

    Return res
  End Function

  Private Function GetRangesByRepeatCode(ByVal repeatCode As Integer, ByVal connection As IDbConnection, _
  ByRef iRange As Range, ByRef oRange As Range) As Boolean
    ' Starts from the shared default, which the row's own flag overrides when it is not NULL.
    Dim roundAwayFromZero As Boolean = Value.UseAwayFromZeroRounding

    Me.cmdSelHisFunctionSpanByRepeatCode.Connection = CType(connection, OleDbConnection)
    Me.cmdSelHisFunctionSpanByRepeatCode.Parameters("CODE").Value = repeatCode

    Dim reader As IDataReader = Me.cmdSelHisFunctionSpanByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)
    Try
      If reader.Read Then
        ' Read first because every Value below is parsed with this flag.
        If Not IsDBNull(reader("ROUNDAWAYFROMZERO")) Then roundAwayFromZero = CType(reader("ROUNDAWAYFROMZERO"), Boolean)
        ' NULL columns leave the caller's existing Low or High untouched. For example, a NULL
        ' INPUTRANGE100 keeps iRange.High as it was passed in.
        If Not IsDBNull(reader("INPUTRANGE0")) Then iRange.Low = New Value(CType(reader("INPUTRANGE0"), String), roundAwayFromZero)
        If Not IsDBNull(reader("INPUTRANGE100")) Then iRange.High = New Value(CType(reader("INPUTRANGE100"), String), roundAwayFromZero)
        If Not IsDBNull(reader("OUTPUTRANGE0")) Then oRange.Low = New Value(CType(reader("OUTPUTRANGE0"), String), roundAwayFromZero)
        If Not IsDBNull(reader("OUTPUTRANGE100")) Then oRange.High = New Value(CType(reader("OUTPUTRANGE100"), String), roundAwayFromZero)
      End If
    Finally
      If Not reader.IsClosed Then reader.Close()
    End Try

    Return roundAwayFromZero
  End Function

  ''' <summary>
  ''' Signature for callers that turn a reading status into display text.
  ''' </summary>
  Public Delegate Function GetReadingStatusTextDelegate(ByVal readingStatus As Constants.ReadingStatuses) As String

End Class
