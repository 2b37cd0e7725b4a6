' Collects report fields that describe a user and the running system, appending them to the
' caller's list in a fixed order. The order is user record fields, then document links for the
' user's code, then system data for the user, then database name, language and the enhanced
' work-order option. Both shared commands are rebound to the given connection before they run, and
' the same list is returned.
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ValtaRa.Constants
Imports FensaVik
Imports CytaTor
Imports WelmeRex

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices


#Region " System Data "
    ' 30.05.2013 AUSSCHLAG: Standard-Prozedur für einen Indizes unterstützenden Datenbanktreiber
    Public Function getSystemData(ByVal recordarray As ArrayList, ByVal userId As String, ByVal dataConnection As ValleRo.IDataConnection, ByVal dummy As Boolean, ByVal excludeArray As Collections.ArrayList) As ArrayList

        '------------- reading UserData -------------------------------------------------
        cmdGetUserData.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        CType(cmdGetUserData.Parameters("ID"), System.Data.IDataParameter).Value = userId

        ' The dummy flag and excludeArray go straight to the field reader, which controls which
        ' user fields are added.
        recordarray.AddRange(ReadFieldsFromDataset("System.CMXUser", cmdGetUserData.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray))

        ' Wegen der Dummy-Eigenschaft von getSystemData sind wohl einige Daten in der Datenbank nicht bekannt.
        Dim sTmp As String
        Try
            Dim usercodeID As Integer = 0

            '------------- reading UserCode -------------------------------------------------
            cmdGetUserCodeByID.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            CType(cmdGetUserCodeByID.Parameters("ID"), System.Data.IDataParameter).Value = userId
            ' Any exception from here through the link read is caught below.
            usercodeID = CInt(cmdGetUserCodeByID.ExecuteScalar)

            recordarray.AddRange(GetDocumentLinks(usercodeID, ParentTypes.PERSON, "System.CMXUser", dataConnection))
        Catch
            ' On failure, links are still read with code 0, so the report keeps the same shape.
            recordarray.AddRange(GetDocumentLinks(0, ParentTypes.PERSON, "System.CMXUser", dataConnection))
        End Try

        recordarray.AddRange(ReadSystemData(userId))

        sTmp = dataConnection.DbConnection.Database.ToString
        ' When the connection reports no database name, its data source is used instead.
        If sTmp = "" Then
            sTmp = dataConnection.DbConnection.DataSource.ToString
        End If
        recordarray.Add(New ValleRo.BxData.RecordObj("System", "DatabaseName", System.Type.GetType("System.String"), sTmp, 1))
        recordarray.Add(New ValleRo.BxData.RecordObj("System", "CMXLanguage", System.Type.GetType("System.String"), ValleRo.LanguageSettings.getLanguage, 1))
        ' Fields added here have fixed names under the "System" group, each with an explicit value
        ' type.
        recordarray.Add(New ValleRo.BxData.RecordObj("System", "CMXOptions.EnhancedWorkOrderHandling", System.Type.GetType("System.Boolean"), _appSettings.GeneralSettings.EnhancedWorkOrderHandling, 1))

        Return recordarray
    End Function
#End Region

End Class
