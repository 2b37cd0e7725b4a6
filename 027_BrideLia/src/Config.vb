Imports System.Xml.Serialization

''' <summary>
''' The Shared Class used to serialize global strings/settings that are stored in the database.
''' </summary>
''' <remarks></remarks>
Public Class Config

    Public Sub New()

    End Sub

    Friend Shared Function LoadObject(ByVal objType As Type, ByVal dbConnectionString As System.Data.OleDb.OleDbConnection) As Object
        Dim objLoad As Object

        ' The type needs a public parameterless constructor. This fresh instance supplies the
        ' defaults.
        objLoad = Activator.CreateInstance(objType)

        Try
            ' LoadGlobalData takes objLoad ByRef, so on success objLoad becomes the
            ' deserialized object. When the record is missing, the defaults are stored so the
            ' next load finds them.
            LoadGlobalData(objLoad, dbConnectionString)
        Catch ex As ArgumentNullException
            'Database record not found 
            SaveGlobalData(objLoad, dbConnectionString)
        End Try

        Return objLoad
    End Function

    ''' <summary>
    ''' Deserialize the global static object from the database.
    ''' </summary>
    ''' <param name="objLoad"></param>
    ''' <remarks></remarks>
    Friend Shared Sub LoadGlobalData(ByRef objLoad As Object, ByVal dbConnectionString As System.Data.OleDb.OleDbConnection)
        'Used to serialize the global static object from the database.
        Dim xmlSerializer As XmlSerializer = New XmlSerializer(objLoad.GetType)

        ' The key is the namespace-qualified type name plus ".xml", for example
        ' "MyNs.GeneralSettings.xml". Renaming the type or its namespace points at a new key,
        ' so LoadObject stores defaults there.
        Dim strKey As String = objLoad.GetType.ToString & ".xml"
        Dim strLoad As String

        ' get the global data from the settings in the DB
        Dim p_Settings As New FensaVik.DbhSettings(dbConnectionString)
        Try
            strLoad = p_Settings.GetSettingsXml(strKey)
        Finally
            p_Settings.Dispose()
        End Try

        ' A Nothing result from GetSettingsXml makes StringReader throw ArgumentNullException,
        ' which LoadObject treats as a missing record.
        Dim swConnData As New System.IO.StringReader(strLoad)
        objLoad = xmlSerializer.Deserialize(swConnData)

        swConnData.Close()
    End Sub

    ''' <summary>
    ''' Serialize the global static object to the database.
    ''' </summary>
    ''' <param name="objSave"></param>
    ''' <remarks></remarks>
    Friend Shared Sub SaveGlobalData(ByVal objSave As Object, ByVal dbConnectionString As System.Data.OleDb.OleDbConnection)
        'Used to serialize the global static object into the database.
        Dim xmlSerializer As XmlSerializer = New XmlSerializer(objSave.GetType)

        ' This must build the same key as LoadGlobalData, or saved data will not be found.
        Dim strKey As String = objSave.GetType.ToString & ".xml"
        Dim sbSave As New System.Text.StringBuilder
        Dim swSave As New System.IO.StringWriter(sbSave)
        xmlSerializer.Serialize(swSave, objSave)
        swSave.Flush()
        swSave.Close()

        ' store the global data in the settings in the DB
        Dim p_Settings As New FensaVik.DbhSettings(dbConnectionString)
        Try
            p_Settings.StoreSettingsXml(strKey, sbSave.ToString)
        Finally
            p_Settings.Dispose()
        End Try
    End Sub
End Class
