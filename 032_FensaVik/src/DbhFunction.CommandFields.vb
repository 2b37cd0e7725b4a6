' Declares the OleDbCommand fields this part of DbhFunction holds, but none is created or
' configured here, so each field is Nothing until something assigns a command to it. Because every
' field is WithEvents, assigning an instance hooks up any method whose Handles clause names that
' field, and assigning another instance, or Nothing, unhooks the previous one.
Imports System.Data.OleDb

Partial Public Class DbhFunction
	Inherits DbhBase

    ''' <summary>
    ''' Protected access lets derived classes swap a command in place, and the WithEvents wiring
    ''' then follows the new instance.
    ''' </summary>
    Protected WithEvents cmdUpdatePosDevCodes As OleDbCommand
    Protected WithEvents cmdUpdateEntityFuncCode As OleDbCommand
    Protected WithEvents cmdGetPosCodeByFunc As OleDbCommand
    Protected WithEvents cmdInsertJointRow As OleDbCommand
    Protected WithEvents cmdGetDevCodeByFunc As OleDbCommand
    Protected WithEvents cmdGetOwner As OleDbCommand
    Protected WithEvents cmdGetAbsoluteErrorUnit As OleDbCommand
    Protected WithEvents cmdGetFunction As OleDbCommand
    Protected WithEvents cmdGetFunctionEntities As OleDbCommand
    Protected WithEvents cmdGetOutputCathegoryCode As OleDbCommand
    Protected WithEvents cmdUpdateProcedureFuncCode As OleDbCommand
    Protected WithEvents cmdUpdatePointCalProcCode As OleDbCommand
    Protected WithEvents cmdGetDefaultCalProcCode As OleDbCommand
    Protected WithEvents cmdGetProcedure As OleDbCommand
    Protected WithEvents cmdLastAddedCalProcCode As OleDbCommand
    Protected WithEvents cmdGetCalPoints As OleDbCommand
    Protected WithEvents cmdGetEntity As OleDbCommand
    Protected WithEvents cmdGetFunc As OleDbCommand
    Protected WithEvents cmdSelectLastAddedFuncCode As OleDbCommand
    Protected WithEvents cmdGetLinkedFuncCode As OleDbCommand
    Protected WithEvents cmdGetLinkedFuncEntityCode As OleDbCommand
    Protected WithEvents cmdGetLinkedProcedureCode As OleDbCommand
    Protected WithEvents cmdGetTryOneLinkedProcedureCode As OleDbCommand
    Protected WithEvents cmdGetEntityRow As OleDbCommand
    Protected WithEvents cmdGetProcedureData As OleDbCommand
    Protected WithEvents cmdGetSyncFunc As OleDbCommand
    Protected WithEvents cmdGetLinkedDevCodeForPosFuncCode As OleDbCommand
    ''' <summary>
    ''' A Handles clause for this slot must use the name as spelled, elvilixUpdateFuncTemplate.
    ''' </summary>
    Protected WithEvents elvilixUpdateFuncTemplate As OleDbCommand
    ''' <summary>
    ''' Calling a member such as ExecuteReader on any field here before it is assigned fails with a
    ''' NullReferenceException.
    ''' </summary>
    Protected WithEvents cmdInsertEmptyProcedure As OleDbCommand
    Protected WithEvents cmdInsertEmptyCalPoints As OleDbCommand
    Protected WithEvents cmdGetLinkedPosCodeForDevFuncCode As OleDbCommand
    Protected WithEvents cmdGetInputQuantityCode As OleDbCommand
    Protected WithEvents cmdGetFunctionChannel As OleDbCommand
    Protected WithEvents cmdGetFunctionStatus As OleDbCommand
    ''' <summary>
    ''' These fields have no initializers or attributes, so their order in the list does not change
    ''' behaviour.
    ''' </summary>
    Protected WithEvents cmdGetFuncScale As OleDbCommand

End Class
