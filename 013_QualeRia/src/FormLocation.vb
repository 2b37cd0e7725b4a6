''' <summary>
''' Saves each form's window state, position, client size and one panel's width to an XML file in
''' the user's application data folder, with the file name taken from form.Name. Read loads the file
''' through ReadData and applies the values. If there is no file, or it can't be read, Read centers
''' the form and creates a file through WriteData. Write merges the current values into the saved
''' data, so the normal-state bounds survive while the form is maximized. Every method swallows its
''' exceptions, so a failure to load or save never interrupts the form.
''' </summary>
<System.Serializable()> Public Class FormLocation
    Public State As Integer
    Public X As Integer
    Public Y As Integer
    Public Width As Integer
    Public Height As Integer
    ''' <summary>
    ''' Default used when Write starts a new record without an existing file.
    ''' </summary>
    Public PanContainerWidth As Integer = 215

    ''' <summary>
    ''' Forms with the same Name share one file.
    ''' </summary>
    Private Shared Function GetFileNameAndPath(ByRef name As String) As String
        Return Application.UserAppDataPath + "\\Location_" + name + ".xml"
    End Function

    ''' <summary>
    ''' Returns Nothing both when the file is missing and when opening or deserializing fails, so
    ''' callers treat a corrupt file like a missing one.
    ''' </summary>
    Private Shared Function ReadData(ByRef form As Form) As FormLocation
        Try
            Dim xs As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(Type.GetType("QualeRia.FormLocation"))
            Dim fileName As String

            fileName = GetFileNameAndPath(form.Name)

            Dim fs As IO.FileStream
            If IO.File.Exists(fileName) = True Then
                fs = New IO.FileStream(fileName, IO.FileMode.Open)
            Else
                Return Nothing
            End If
            Try
                Return CType(xs.Deserialize(fs), FormLocation)
            Finally
                fs.Close()
            End Try
        Catch
            Return Nothing
        End Try
    End Function

    Private Shared Sub WriteData(ByRef form As Form, ByVal panCont As Panel)
        Try
            Dim fl As New FormLocation
            fl.State = form.WindowState
            ' Stores the position that centers the client area on the form's current screen; for
            ' example, a screen width of 1920 and a client width of 1000 give X = 460.
            fl.X = CInt((Screen.FromHandle(form.Handle).Bounds.Width - form.ClientSize.Width) / 2)
            fl.Y = CInt((Screen.FromHandle(form.Handle).Bounds.Height - form.ClientSize.Height) / 2)
            fl.Width = form.ClientSize.Width
            fl.Height = form.ClientSize.Height
            fl.PanContainerWidth = panCont.Width
            Dim xs As New System.Xml.Serialization.XmlSerializer(fl.GetType())
            ' writes the data into file
            Dim fileName As String = GetFileNameAndPath(form.Name)
            ' FileMode.Create truncates any existing file, so the record is fully replaced.
            Dim fs As New IO.FileStream(fileName, IO.FileMode.Create)
            Try
                xs.Serialize(fs, fl)
            Finally
                fs.Close()
            End Try
        Catch
        End Try
    End Sub

    Public Shared Sub Read(ByRef form As Form, ByVal panCont As Panel)
        Try
            Dim fl As FormLocation = ReadData(form)
            If fl Is Nothing Then
                form.StartPosition = FormStartPosition.CenterScreen
                WriteData(form, panCont)
                Exit Sub
            End If
            ' Layout is suspended so the state, location, size and panel width are applied in a
            ' single layout pass.
            form.SuspendLayout()
            ' Location set on a form is only honoured at show time when StartPosition is Manual.
            form.StartPosition = FormStartPosition.Manual
            form.WindowState = fl.State  '' this should be the first change
            form.Location = New Point(fl.X, fl.Y)
            form.ClientSize = New Size(fl.Width, fl.Height)
            panCont.Width = fl.PanContainerWidth
            form.ResumeLayout()
        Catch
        End Try
    End Sub

    Public Shared Sub Write(ByRef form As Form, ByVal panCont As Panel)
        Try
            ' Starts from the saved record, so any field not updated below keeps its stored value.
            Dim fl As FormLocation = ReadData(form)
            If fl Is Nothing Then
                fl = New FormLocation
            End If
            ' A minimized state is never stored, so the previous state is kept and the form does
            ' not reopen minimized.
            If form.WindowState <> FormWindowState.Minimized Then
                fl.State = form.WindowState
            End If
            fl.PanContainerWidth = panCont.Width
            ' 0 is FormWindowState.Normal; bounds are captured only in that state, so a maximized
            ' form keeps its last normal bounds for when it is restored.
            If form.WindowState = 0 Then
                fl.X = form.Location.X
                fl.Y = form.Location.Y
                fl.Width = form.ClientSize.Width
                fl.Height = form.ClientSize.Height
            End If
            Dim xs As New System.Xml.Serialization.XmlSerializer(fl.GetType())
            ' writes the data into file
            Dim fileName As String = GetFileNameAndPath(form.Name)
            Dim fs As New IO.FileStream(fileName, IO.FileMode.Create)
            Try
                xs.Serialize(fs, fl)
            Finally
                fs.Close()
            End Try
        Catch
        End Try
    End Sub
End Class
