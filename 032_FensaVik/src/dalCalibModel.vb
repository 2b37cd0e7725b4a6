Imports System.Data.OleDb
Imports ValleRo.RenleRo

''' <summary>
''' Reads one CALMODEL row by CODE into dsCalibModel and writes it back, and keeps the model's
''' links to the module models it takes (CALMODMODEL).
''' </summary>
Public Class dalCalibModel
    Inherits dalBase

    Friend WithEvents dbConnection As OleDbConnection
    Public WithEvents daCalibModel As OleDbDataAdapter
    Public WithEvents DsCalibModel1 As FensaVik.dsCalibModel

    Public Sub New()
        MyBase.New()
        Me.dbConnection = New OleDbConnection()
        Me.daCalibModel = New OleDbDataAdapter()
        Me.DsCalibModel1 = New FensaVik.dsCalibModel()
        BuildKeyCommands(Me.daCalibModel, Me.DsCalibModel1.CALMODEL, "CODE", Me.dbConnection)
    End Sub

    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
        BindCommands(Me.daCalibModel, dataConnection)
    End Sub

    Private Shared Function Execute(ByVal sql As String, ByVal dataConnection As ValleRo.IDataConnection, ByVal ParamArray values() As Object) As Object
        Using cmd As OleDbCommand = DbhFunction.NewCommand(sql, dataConnection.DbConnection, dataConnection.DbTransaction, values)
            If sql.StartsWith("SELECT") Then Return cmd.ExecuteScalar()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Removes the model: its module model links go and the row is marked removed, so the
    ''' calibrators and history that name it keep their model.
    ''' </summary>
    Public Sub DeleteCalibratorModel(ByVal model As CalibratorModel, ByVal dataConnection As ValleRo.IDataConnection)
        Execute("DELETE FROM CALMODMODEL WHERE (CALMODELCODE = ?)", dataConnection, model.DbCode)
        Execute("UPDATE CALMODEL SET REMOVED = 1 WHERE (CODE = ?)", dataConnection, model.DbCode)
    End Sub

    ''' <summary>Whether a calibrator of the model exists; with bOnlyCurrent, a current one that is not removed.</summary>
    Public Function ModelInCalibrator(ByVal bOnlyCurrent As Boolean, ByVal model As CalibratorModel, ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Dim sql As String = "SELECT COUNT(*) FROM CALIBRATOR WHERE (CALMODELCODE = ?)"
        If bOnlyCurrent Then sql &= " AND (REMOVED = 0) AND (ISNEWEST = 1)"
        Return CInt(Execute(sql, dataConnection, model.DbCode)) > 0
    End Function

    ''' <summary>Whether a procedure recommends the model.</summary>
    Public Function GetIfRecommendedCalibrator(ByVal model As CalibratorModel, ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Return CInt(Execute("SELECT COUNT(*) FROM RECOMMENDEDCALIBRATORS WHERE (CALIBRATORMODELCODE = ?)", dataConnection, model.DbCode)) > 0
    End Function

    Public Sub ClearCalibModelToModuleModel(ByVal model As CalibratorModel, ByVal dataConnection As ValleRo.IDataConnection)
        Execute("DELETE FROM CALMODMODEL WHERE (CALMODELCODE = ?)", dataConnection, model.DbCode)
    End Sub

    Public Sub AddCalibModelToModuleModel(ByVal moduleModel As CalModuleModel, ByVal model As CalibratorModel, ByVal dataConnection As ValleRo.IDataConnection)
        Execute("INSERT INTO CALMODMODEL (CALMODELCODE, MODMODELCODE) VALUES (?, ?)", dataConnection, model.DbCode, moduleModel.DbCode)
    End Sub

End Class
