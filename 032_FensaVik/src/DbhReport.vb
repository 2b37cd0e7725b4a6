' Reads and writes report layouts in the REPORTLAYOUT table, and counts positions under a plant
' structure path. Each public method takes one prebuilt command, binds it to the connection from
' DataConnection, sets its parameters by name and executes it. Read methods join the transaction
' DataConnection already holds. Write methods open and commit their own transaction on that
' connection. After a write that changes or deletes a layout, the method clears that code's cached
' row from cmdGetLayout so GetLayout cannot return the old layout. GetReportList also refreshes
' the public errorMessage field, so callers read that field after the call.
Imports System.Data.OleDb
Imports CytaTor

Public Class DbhReport : Inherits DbhBase

    ''' <summary>
    ''' Assigned only by the two-argument constructor. GetReportList uses it to look up each
    ''' report's display route and description.
    ''' </summary>
    Private uiText As ValleRo.IUIText
    ''' <summary>
    ''' Overwritten on every GetReportList call. It holds the raw names of reports whose route text
    ''' came back empty, each followed by a newline. For example, names "A" and "B" give "A" &amp;
    ''' NewLine &amp; "B" &amp; NewLine. It is "" when every report resolved.
    ''' </summary>
    Public errorMessage As String = ""

    ''' <summary>
    ''' Chains to the parameterless constructor first, so all commands exist before the connection
    ''' and text source are stored.
    ''' </summary>
    Public Sub New(ByVal dataConnection As ValleRo.IDataConnection, ByVal uiText As ValleRo.IUIText)
        Me.New()
        Me.DataConnection = dataConnection
        Me.uiText = uiText
    End Sub

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()
        ' cmdGetLayout is a TalbedexDbCommand rather than an OleDbCommand, so it is built here
        ' outside the designer code. It gets no connection at this point: each use binds one
        ' through TalbedexDbSetDbInfo.
        InitializeCachedComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on an explicit dispose. The base class is always
        ' called afterwards.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Its connection string comes from resources, but every method rebinds its command to
    ''' DataConnection.DbConnection before executing. This connection only serves as the designer
    ''' default.
    ''' </summary>
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdGetReportList As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' This is the only command whose results are cleared from a cache after writes. UpdateLayout,
    ''' UpdateLayoutAndDesc and DeleteReport do that clearing.
    ''' </summary>
    Friend WithEvents cmdGetLayout As CytaTor.TalbedexDbCommand
    Protected WithEvents cmdUpdateLayout As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdDeleteReport As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdAddReport As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdRenameReport As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetUnderLyingPositions As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetAllPosCount As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetReportCodeByName As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetReportName As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateLayoutAndDesc As System.Data.OleDb.OleDbCommand
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhReport))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetReportList = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateLayout = New System.Data.OleDb.OleDbCommand()
        Me.cmdDeleteReport = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddReport = New System.Data.OleDb.OleDbCommand()
        Me.cmdRenameReport = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetUnderLyingPositions = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetAllPosCount = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetReportCodeByName = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateLayoutAndDesc = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetReportName = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = resources.GetString("OleDbConnection1.ConnectionString")
        '
        'cmdGetReportList
        '
        Me.cmdGetReportList.CommandText = "SELECT NAME, DESCRIPTION, CODE FROM REPORTLAYOUT WHERE (REMOVED = 0) AND (REPORTTY" & _
    "PECODE = ?)"
        Me.cmdGetReportList.Connection = Me.OleDbConnection1
        Me.cmdGetReportList.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REPORTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPORTTYPECODE")})
        '
        'cmdUpdateLayout
        '
        Me.cmdUpdateLayout.CommandText = "UPDATE REPORTLAYOUT SET LAYOUTDATA = ? WHERE (CODE = ?)"
        Me.cmdUpdateLayout.Connection = Me.OleDbConnection1
        Me.cmdUpdateLayout.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("LAYOUTDATA", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "LAYOUTDATA"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdDeleteReport
        '
        Me.cmdDeleteReport.CommandText = "DELETE FROM REPORTLAYOUT WHERE (CODE = ?)"
        Me.cmdDeleteReport.Connection = Me.OleDbConnection1
        Me.cmdDeleteReport.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdAddReport
        '
        Me.cmdAddReport.CommandText = "INSERT INTO REPORTLAYOUT (LAYOUTDATA, REPORTTYPECODE, NAME, DESCRIPTION, REMOVED)" & _
    " VALUES (?, ?, ?, ?, 0)"
        Me.cmdAddReport.Connection = Me.OleDbConnection1
        Me.cmdAddReport.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("LAYOUTDATA", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "LAYOUTDATA"), New System.Data.OleDb.OleDbParameter("REPORTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPORTTYPECODE"), New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"), New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 256, "DESCRIPTION")})
        '
        'cmdRenameReport
        '
        Me.cmdRenameReport.CommandText = "UPDATE REPORTLAYOUT SET NAME = ?, DESCRIPTION = ? WHERE (CODE = ?)"
        Me.cmdRenameReport.Connection = Me.OleDbConnection1
        Me.cmdRenameReport.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"), New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 256, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetUnderLyingPositions
        '
        Me.cmdGetUnderLyingPositions.CommandText = "SELECT COUNT(POSITION.POSCODE) AS POSCOUNT FROM POSITION INNER JOIN PLANTSTRUCTUR" & _
    "E ON POSITION.PLANTCODE = PLANTSTRUCTURE.CODE WHERE (PLANTSTRUCTURE.PATH LIKE ?)"
        Me.cmdGetUnderLyingPositions.Connection = Me.OleDbConnection1
        Me.cmdGetUnderLyingPositions.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PATH", System.Data.OleDb.OleDbType.VarWChar, 255, "PATH")})
        '
        'cmdGetAllPosCount
        '
        Me.cmdGetAllPosCount.CommandText = "SELECT COUNT(POSCODE) AS POSCOUNT FROM POSITION"
        Me.cmdGetAllPosCount.Connection = Me.OleDbConnection1
        '
        'cmdGetReportCodeByName
        '
        Me.cmdGetReportCodeByName.CommandText = "SELECT CODE FROM REPORTLAYOUT WHERE (NAME = ?) AND (REPORTTYPECODE = ?)"
        Me.cmdGetReportCodeByName.Connection = Me.OleDbConnection1
        Me.cmdGetReportCodeByName.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"), New System.Data.OleDb.OleDbParameter("REPORTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPORTTYPECODE")})
        '
        'cmdUpdateLayoutAndDesc
        '
        Me.cmdUpdateLayoutAndDesc.CommandText = "UPDATE REPORTLAYOUT SET LAYOUTDATA = ?, DESCRIPTION = ? WHERE (CODE = ?)"
        Me.cmdUpdateLayoutAndDesc.Connection = Me.OleDbConnection1
        Me.cmdUpdateLayoutAndDesc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("LAYOUTDATA", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "LAYOUTDATA"), New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 256, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetReportName
        '
        Me.cmdGetReportName.CommandText = "SELECT NAME FROM REPORTLAYOUT WHERE (CODE = ?)"
        Me.cmdGetReportName.Connection = Me.OleDbConnection1
        Me.cmdGetReportName.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})

    End Sub

    ''' <summary>
    ''' The parameter is named CODE because GetLayout and the three cache-clearing writes address it
    ''' by that name.
    ''' </summary>
    Private Sub InitializeCachedComponent()
        Me.cmdGetLayout = New CytaTor.TalbedexDbCommand("SELECT LAYOUTDATA FROM REPORTLAYOUT WHERE (CODE = ?)")
        Me.cmdGetLayout.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
    End Sub

    ''' <summary>Gets a list of all report items that are not removed of the requested report type.</summary>
    ''' <param name="reportType">Code that identifies requested report type.</param>
    ''' <returns>Arraylist containing ReportItem objects.</returns>
    Public Function GetReportList(ByVal reportType As Integer) As ArrayList
        ' reader starts as Nothing so the Finally block can tell whether ExecuteReader ever
        ' returned a reader.
        Dim reader As IDataReader = Nothing
        Dim reportItemList As New ArrayList
        Dim route As String = ""
        Dim showWarning As Boolean = False
        Dim invalidReportNames As New List(Of String)
        Try
            cmdGetReportList.Connection = DataConnection.DbConnection
            cmdGetReportList.Transaction = DataConnection.DbTransaction
            cmdGetReportList.Parameters("REPORTTYPECODE").Value = reportType
            reader = cmdGetReportList.ExecuteReader(CommandBehavior.SingleResult)
            While reader.Read()
                ' The cleaned name is used only to build lookup keys. Both the list item and the
                ' invalid-name list keep the raw NAME value.
                Dim name As String = ValleRo.Helpers.RemoveSpecialCharacters(CType(reader("NAME"), String))

                ' Builds the key "CBO-<type>-<name>", passing the raw NAME as the second argument.
                ' For example, report type 3 with cleaned name X looks up "CBO-3-X". Its
                ' description key is "CBO-3-X_DESC".
                route = uiText.GetReportText("CBO-" & reportType.ToString & "-" & name, reader("NAME"))
                ' An empty route drops the report from the returned list and records its raw name
                ' for errorMessage instead.
                If route <> "" Then
                    reportItemList.Add(New ValleRo.BxData.ReportItem(reader("NAME"), uiText.GetReportText("CBO-" & reportType.ToString & "-" & name & "_DESC", reader("DESCRIPTION").ToString()), CType(reader("CODE"), Integer), route))
                Else
                    showWarning = True
                    invalidReportNames.Add(reader("NAME"))
                End If
            End While
            ' errorMessage is set on every successful call, so a stale message from an earlier
            ' call never survives.
            If showWarning Then
                Dim invalidNames As String = ""
                For Each name As String In invalidReportNames
                    invalidNames &= name
                    invalidNames &= Environment.NewLine
                Next
                errorMessage = invalidNames
            Else
                errorMessage = ""
            End If
            Return reportItemList
        Catch ex As System.Data.OleDb.OleDbException
            Throw ex
        Finally
            ' The reader is closed whether reading succeeded or threw, which frees the connection
            ' for the next command.
            If Not reader Is Nothing Then
                reader.Close()
            End If
        End Try
    End Function

    ''' <summary>Gets the requested layout.</summary>
    ''' <param name="layoutCode">Code that identifies the report layout.</param>
    ''' <returns>A string containing the layout data.</returns>
    Public Function GetLayout(ByVal layoutCode As Integer) As String
        Try
            ' Binds the cached command to the current connection and its ambient transaction
            ' before the lookup.
            cmdGetLayout.TalbedexDbSetDbInfo(DataConnection.DbConnection, DataConnection.DbTransaction)
            cmdGetLayout.Parameters("CODE").Value = layoutCode
            ' ExecuteScalar returns the first column of the first row as Object. It is converted
            ' to String on return.
            Return cmdGetLayout.ExecuteScalar
        Catch ex As System.Data.OleDb.OleDbException
            Throw ex
        End Try
    End Function


    ''' <summary>Gets the report name for the requested report.</summary>
    ''' <param name="layoutCode">Code that identifies the report layout.</param>
    ''' <returns>A string containing the report name.</returns>
    Public Function GetReportName(ByVal layoutCode As Integer) As String
        Try
            ' Reads the live table with no caching, unlike GetLayout.
            cmdGetReportName.Connection = DataConnection.DbConnection
            cmdGetReportName.Transaction = DataConnection.DbTransaction
            cmdGetReportName.Parameters("CODE").Value = layoutCode
            Return cmdGetReportName.ExecuteScalar
        Catch ex As System.Data.OleDb.OleDbException
            Throw ex
        End Try
    End Function


    ''' <summary>Stores the data of a report layout in the database.</summary>
    ''' <param name="layoutCode">Code that identifies the report layout.</param>
    ''' <param name="layoutData">String containing the value to store.</param>
    ''' <returns>True when data is successfully stored, False otherwise.</returns>
    Public Function UpdateLayout(ByVal layoutCode As Integer, ByVal layoutData As String) As Boolean
        ' The transaction is local to this method, not DataConnection.DbTransaction, and the
        ' update commits on its own. OLE DB binds "?" markers by position, so the parameter
        ' collection must stay in SQL order (LAYOUTDATA, then CODE), even though values are
        ' assigned by name.
        Dim transaction As IDbTransaction = DataConnection.DbConnection.BeginTransaction
        Try
            ' The method either reaches the True assignment or throws, so callers never see False
            ' from a completed call.
            UpdateLayout = False
            cmdUpdateLayout.Connection = DataConnection.DbConnection
            cmdUpdateLayout.Transaction = transaction
            cmdUpdateLayout.Parameters("CODE").Value = layoutCode
            cmdUpdateLayout.Parameters("LAYOUTDATA").Value = layoutData
            cmdUpdateLayout.ExecuteNonQuery()
            transaction.Commit()
            transaction.Dispose()
            'also remove from cache
            Me.cmdGetLayout.TalbedexDbSetDbInfo(DataConnection.DbConnection, DataConnection.DbTransaction)
            Me.cmdGetLayout.Parameters("CODE").Value = layoutCode
            Me.cmdGetLayout.removeCachedResultsRow()
            UpdateLayout = True
        Catch ex As System.Data.OleDb.OleDbException
            ' The rollback happens before rethrowing, so a failed update leaves the row unchanged.
            transaction.Rollback()
            Throw ex
        End Try
    End Function

    ''' <summary>Stores the data and description of a report layout in the database.</summary>
    ''' <param name="layoutCode">Code that identifies the report layout.</param>
    ''' <param name="layoutData">String containing the value to store.</param>
    ''' <returns>True when data is successfully stored, False otherwise.</returns>
    Public Function UpdateLayoutAndDesc(ByVal layoutCode As Integer, ByVal layoutData As String, ByVal description As String) As Boolean
        ' Works like UpdateLayout but also writes DESCRIPTION. Parameter order must match the SQL:
        ' LAYOUTDATA, DESCRIPTION, CODE.
        Dim transaction As IDbTransaction = DataConnection.DbConnection.BeginTransaction
        Try
            UpdateLayoutAndDesc = False
            cmdUpdateLayoutAndDesc.Connection = DataConnection.DbConnection
            cmdUpdateLayoutAndDesc.Transaction = transaction
            cmdUpdateLayoutAndDesc.Parameters("CODE").Value = layoutCode
            cmdUpdateLayoutAndDesc.Parameters("LAYOUTDATA").Value = layoutData
            cmdUpdateLayoutAndDesc.Parameters("DESCRIPTION").Value = description
            cmdUpdateLayoutAndDesc.ExecuteNonQuery()
            transaction.Commit()
            transaction.Dispose()
            'also remove from cache
            Me.cmdGetLayout.TalbedexDbSetDbInfo(DataConnection.DbConnection, DataConnection.DbTransaction)
            Me.cmdGetLayout.Parameters("CODE").Value = layoutCode
            Me.cmdGetLayout.removeCachedResultsRow()
            UpdateLayoutAndDesc = True
        Catch ex As System.Data.OleDb.OleDbException
            transaction.Rollback()
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Physically deletes the row instead of setting REMOVED, which GetReportList filters on. The
    ''' cached layout is then cleared so a deleted code no longer resolves.
    ''' </summary>
    Public Function DeleteReport(ByVal layoutCode As Integer) As Boolean
        Dim transaction As IDbTransaction = DataConnection.DbConnection.BeginTransaction
        Try
            DeleteReport = False
            cmdDeleteReport.Connection = DataConnection.DbConnection
            cmdDeleteReport.Transaction = transaction
            cmdDeleteReport.Parameters("CODE").Value = layoutCode
            cmdDeleteReport.ExecuteNonQuery()
            transaction.Commit()
            transaction.Dispose()
            'also remove from cache
            Me.cmdGetLayout.TalbedexDbSetDbInfo(DataConnection.DbConnection, DataConnection.DbTransaction)
            Me.cmdGetLayout.Parameters("CODE").Value = layoutCode
            Me.cmdGetLayout.removeCachedResultsRow()
            DeleteReport = True
        Catch ex As System.Data.OleDb.OleDbException
            transaction.Rollback()
            Throw ex
        End Try
    End Function

    ''' <summary>Renames an existing report</summary>
    ''' <param name="layoutCode">Code that identifies the report layout.</param>
    ''' <param name="name">Containing the new report name.</param>
    ''' <param name="desc">Containing the new report description.</param>
    ''' <returns>True when data is successfully stored, False otherwise.</returns>
    Public Function RenameReport(ByVal layoutCode As Integer, ByVal name As String, ByVal desc As String) As Boolean
        ' Leaves the cache alone, because the cached query reads only LAYOUTDATA and this writes
        ' only NAME and DESCRIPTION. Parameter order is NAME, DESCRIPTION, CODE.
        Dim transaction As IDbTransaction = DataConnection.DbConnection.BeginTransaction
        Try
            RenameReport = False
            cmdRenameReport.Connection = DataConnection.DbConnection
            cmdRenameReport.Transaction = transaction
            cmdRenameReport.Parameters("CODE").Value = layoutCode
            cmdRenameReport.Parameters("NAME").Value = name
            cmdRenameReport.Parameters("DESCRIPTION").Value = desc
            cmdRenameReport.ExecuteNonQuery()
            transaction.Commit()
            transaction.Dispose()
            RenameReport = True
        Catch ex As System.Data.OleDb.OleDbException
            transaction.Rollback()
            Throw ex
        End Try
    End Function

    ''' <summary>Inserts a new report</summary>
    ''' <param name="reportTypeCode">Code that identifies the report type.</param>
    ''' <param name="name">Containing the new report name.</param>
    ''' <param name="desc">Containing the new report description.</param>
    ''' <param name="layoutData">String containing the layout data.</param>
    ''' <returns>True when data is successfully stored, False otherwise.</returns>
    Public Function InsertReport(ByVal reportTypeCode As Integer, ByVal name As String, ByVal desc As String, ByVal layoutData As String) As Boolean
        ' REMOVED is fixed at 0 in the SQL, so a new report shows up in GetReportList for its
        ' type. CODE is not supplied. Parameter order is LAYOUTDATA, REPORTTYPECODE, NAME,
        ' DESCRIPTION.
        Dim transaction As IDbTransaction = DataConnection.DbConnection.BeginTransaction
        Try
            InsertReport = False
            cmdAddReport.Connection = DataConnection.DbConnection
            cmdAddReport.Transaction = transaction
            cmdAddReport.Parameters("REPORTTYPECODE").Value = reportTypeCode
            cmdAddReport.Parameters("NAME").Value = name
            cmdAddReport.Parameters("DESCRIPTION").Value = desc
            cmdAddReport.Parameters("LAYOUTDATA").Value = layoutData
            cmdAddReport.ExecuteNonQuery()
            transaction.Commit()
            transaction.Dispose()
            InsertReport = True
        Catch ex As System.Data.OleDb.OleDbException
            transaction.Rollback()
            Throw ex
        End Try
    End Function

    ''' <summary>Gets the code for the report with the requested name and type.</summary>
    ''' <param name="reportName">Report name.</param>
    ''' <returns>Report code, or 0 if report is not found.</returns>
    Public Function GetReportCodeByName(ByVal reportName As String, ByVal reportTypeCode As Integer) As Integer
        Try
            cmdGetReportCodeByName.Connection = DataConnection.DbConnection
            cmdGetReportCodeByName.Transaction = DataConnection.DbTransaction
            cmdGetReportCodeByName.Parameters("NAME").Value = reportName
            cmdGetReportCodeByName.Parameters("REPORTTYPECODE").Value = reportTypeCode
            ' If several rows share the name and type, only the first row's CODE comes back.
            Dim result As Object = cmdGetReportCodeByName.ExecuteScalar
            Dim reportCode As Integer
            ' No row gives Nothing and a NULL column gives DBNull. Either case, or a non-numeric
            ' value, yields 0.
            If Not result Is Nothing AndAlso result IsNot DBNull.Value AndAlso IsNumeric(result) Then
                reportCode = result
            Else
                reportCode = 0
            End If
            Return reportCode
        Catch ex As System.Data.OleDb.OleDbException
            Throw ex
        End Try
    End Function

    ''' <summary>Returns the amount of positions that are part of the plantstructure.</summary>
    ''' <package>Rapportage</package>
    ''' <param name="path">The path of the selected plant structure item.</param>
    ''' <returns>Integer containing amount of positions.</returns>
    Public Function getUnderlyingPosition(ByVal path As String) As Integer
        ' An empty path counts every position in POSITION, with no join to PLANTSTRUCTURE.
        If path = "" Then
            cmdGetAllPosCount.Connection = DataConnection.DbConnection
            cmdGetAllPosCount.Transaction = DataConnection.DbTransaction
            Return cmdGetAllPosCount.ExecuteScalar
        Else
            Try
                cmdGetUnderLyingPositions.Connection = DataConnection.DbConnection
                cmdGetUnderLyingPositions.Transaction = DataConnection.DbTransaction
                ' The trailing % makes this a prefix match. For example, path "1.4." matches every
                ' PLANTSTRUCTURE path that begins with "1.4.", including that item itself, and
                ' counts the positions joined to all of them.
                cmdGetUnderLyingPositions.Parameters("PATH").Value = path & "%"
                Return cmdGetUnderLyingPositions.ExecuteScalar
            Catch ex As System.Data.OleDb.OleDbException
                Throw ex
            End Try
        End If
    End Function

End Class
