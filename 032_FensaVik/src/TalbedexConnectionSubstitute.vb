' Declares delegate signatures that let callers plug in database, audit-trail and calibration
' routines. It also holds part of a class that keeps an OLE DB connection with an optional
' transaction behind the IDataConnection interface. The constructor stores both objects as given.
' The two read-only properties hand them back, and IsTransactionPending reports whether a
' transaction object was supplied.
Imports ValleRo

''' <summary>
''' Handlers receive the caller's connection and transaction, so their database work can join that
''' transaction, plus a list for status text.
''' </summary>
Public Delegate Sub ConvertWoStructureForELVILIX(ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, ByVal statusTexts As List(Of String))
Public Delegate Sub CopyCalibrationPointsDelegate(ByVal fromProcCode As Integer, ByVal FixexPoints As Boolean, ByVal toProcCode As Integer, ByVal repeatType As ValtaRa.Constants.RepeatTypes)
Public Delegate Sub CopyCheckListDelegate(ByVal fromProcCode As Integer, ByVal toProcCode As Integer)
Public Delegate Function GetAuditTrailEnabledDelegate() As Boolean
Public Delegate Function GetAuditTrailTimeFormatDelegate() As Integer
Public Delegate Function GetCalibratorList(ByVal bRegular As Boolean, ByVal connection As IDbConnection, ByVal getSpecs As Boolean, ByVal bDBConversion As Boolean, ByVal fromDBVersion As String) As ValtaRa.CalibratorList
Public Delegate Function GetConnectionString() As String
Public Delegate Sub GetEntities(ByVal dbReader As IDataReader, ByVal instruFun As ValtaRa.InstrumentFunction, ByVal connection As IDbConnection, ByVal bRoundAwayFromZero As Boolean)
Public Delegate Function GetFriendlyPlantPathByPlantCodeDelegate(ByVal plantCode As Integer) As String
Public Delegate Function GetMeasUnitData(ByVal unitCode As Integer, ByVal connection As IDbConnection) As ValtaRa.MeasUnit
Public Delegate Function GetRequiredLDAPParametersDelegate() As DbhUser.LDAPParameters
Public Delegate Function GetRequiredParametersDelegate() As DbhUser.Parameters
Public Delegate Function GetShowUtcOffsetDelegate() As Boolean
Public Delegate Function ParentApprovalRequiredDelegate(ByVal bChangeManagementOption As Boolean) As Boolean
Public Delegate Sub ProcessAuditTrailEntryDelegate(ByVal sObject As String, ByVal sObjectRef As String, ByVal iUserCode As Integer, ByVal sDesc As String, ByVal Iaction As String, ByVal sTable As String, ByVal sField As String, ByVal sFriendField As String, ByVal valueBefore As Object, ByVal sValueAfter As String, ByVal bReviewed As Boolean)
''' <summary>
''' Because instruFun and dataBasket are passed ByRef, a handler may replace the objects themselves
''' and not only change their contents, and the caller then sees the new references.
''' </summary>
Public Delegate Sub ReadFunctionAditionalData(ByVal bHistory As Boolean, ByVal eventCode As Integer, ByRef instruFun As ValtaRa.InstrumentFunction, ByRef dataBasket As ValtaRa.TemporaryDataBasket, ByVal connection As IDbConnection)
''' <summary>
''' The same ByRef rule applies here: the handler can swap the PelbeRia instance or the basket while
''' reading from the open dbReader.
''' </summary>
Public Delegate Sub ReadFunctionBaseData(ByVal dbReader As IDataReader, ByRef instruFun As PrivoTia.PelbeRia, ByRef dataBasket As ValtaRa.TemporaryDataBasket)
Public Delegate Sub SaveAverageResult(ByVal calList As ValtaRa.CalibratorList, ByVal EventResult As ValtaRa.EventResult, ByVal EventCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
Public Delegate Sub updateProgressBar(ByVal val As Integer)

Partial Friend Class LocalConnectionSubstitute
Implements IDataConnection


''' <summary>
''' Nothing is opened or checked here. Passing Nothing for transaction is allowed and makes
''' IsTransactionPending return False.
''' </summary>
Public Sub New(ByVal connection As System.Data.OleDb.OleDbConnection, ByVal transaction As System.Data.OleDb.OleDbTransaction)
	m_connection = connection
	m_transaction = transaction
End Sub

''' <summary>
''' Gives code in the same assembly the OleDb-typed object rather than the interface.
''' </summary>
Friend ReadOnly Property DbConnection() As OleDb.OleDbConnection
	Get
		Return m_connection
	End Get
End Property
Friend ReadOnly Property DbTransaction() As OleDb.OleDbTransaction
	Get
		Return m_transaction
	End Get
End Property


Public Event TransactionCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDataConnection.TransactionCommitted
Public Event TransactionRollback(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDataConnection.TransactionRollback

''' <summary>
''' Tests only whether the transaction reference is set, not the state of the transaction itself.
''' </summary>
Public Function IsTransactionPending() As Boolean Implements IDataConnection.IsTransactionPending
	Return m_transaction IsNot Nothing
End Function

End Class
