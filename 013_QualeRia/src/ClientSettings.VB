Option Strict On
Option Explicit On 
Imports System.Xml.Serialization


Public Class ClientSettings

    Private Shared m_data As ClientSettingsData

    Shared Sub New()
        Load()
    End Sub

    Public Shared ReadOnly Property Data As ClientSettingsData
        Get
            Return m_data
        End Get
    End Property

    Public Shared Sub Save()
        Try
            Dim x As New XmlSerializer(m_data.GetType)
            Dim writer As New IO.FileStream(GetFileNameAndPath(), IO.FileMode.Create)
            Try
                x.Serialize(writer, m_data)
            Finally
                writer.Close()
            End Try
        Catch
        End Try

    End Sub

    Private Shared Sub Load()
        Try
            Dim x As New XmlSerializer(GetType(ClientSettingsData))
            Dim fileName As String = GetFileNameAndPath()
            Dim reader As IO.FileStream = Nothing
            If IO.File.Exists(fileName) Then
                reader = New IO.FileStream(fileName, IO.FileMode.Open)
            Else
                'Vi livet file fins ikke.. lag en ny
                m_data = New ClientSettingsData
                Save()
            End If

            Try
                m_data = CType(x.Deserialize(reader), ClientSettingsData)
            Finally
                If Not reader Is Nothing Then
                    reader.Close()
                End If
            End Try

        Catch
            m_data = New ClientSettingsData
        End Try
    End Sub

    Private Shared Function GetFileNameAndPath() As String
        Return Application.UserAppDataPath & "\\ClientSettings.xml"
    End Function

End Class

<Serializable>
Public Class ClientSettingsData

    Public Property SelectedPlantPath As String
    Public Property ShowPlantCalibrationHistory As Boolean = True
    Public Property ShowPosCalibrationHistory As Boolean = True
    Public Property ShowDevCalibrationHistory As Boolean = True
    Public Property ShowPosSetCalibrationHistory As Boolean = True
    Public Property ShowDevSetCalibrationHistory As Boolean = True
    Public Property ShowWorkOrderCalibrationHistory As Boolean = True
    Public Property ShowOnlyMobileUsers As Boolean = False

End Class
