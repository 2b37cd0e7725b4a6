Option Strict On

Imports Microsoft.VisualBasic
Imports ValleRo
Imports ValtaRa
Imports FensaVik



Namespace DataAware

    ''' <summary>
    ''' List source for the document links of one parent. ParentTypeCode and parentCode must be set
    ''' before GetObjects or any of the parent-wide operations.
    ''' </summary>
    Public Class DocumentLinkList
        Inherits ListBase

        Private _ParentTypeCode As ValtaRa.Constants.ParentTypes
        Private _parentCode As Integer

#Region " Constructors "

        ''' <summary>
        ''' The session stays unset, so GetObjects throws NotSupportedException until Session is
        ''' assigned.
        ''' </summary>
        Public Sub new()

        End Sub

#End Region

#Region " Properties "

        Public Property ParentTypeCode() As ValtaRa.Constants.ParentTypes
            Get
                Return _ParentTypeCode
            End Get
            Set(ByVal Value As ValtaRa.Constants.ParentTypes)
                Me._ParentTypeCode = Value
            End Set
        End Property

        Public Property parentCode() As Integer
            Get
                Return Me._parentCode
            End Get
            Set(ByVal Value As Integer)
                Me._parentCode = Value
            End Set
        End Property

#End Region

#Region "Overrides"

        Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
            MyBase.GetObjects()

            If Me._session Is Nothing Then
                Throw New NotSupportedException
            End If
            Return DbhDocumentLink.DocumentLinkList(_ParentTypeCode, _parentCode, Me._session)

        End Function

        ''' <summary>
        ''' The saves run in a fixed order: deletes, then updates, then adds. A Nothing or empty
        ''' array is skipped. If one step throws, the later steps and the audit entry do not run.
        ''' </summary>
        Public Overloads Sub SaveDocumentList(ByVal deleteDocumentLinkList() As ValleRo.RenleRo.DocumentLink, ByVal updateDocumentLinkList() As ValleRo.RenleRo.DocumentLink, ByVal addDocumentLinkList() As ValleRo.RenleRo.DocumentLink, ByVal sFriendFieldName As String, ByVal GetObjectKeyFieldValue As String, ByVal sBefore As String, ByVal sAfter As String)

            If Not deleteDocumentLinkList Is Nothing AndAlso deleteDocumentLinkList.Length > 0 Then
                DeleteDocumentList(deleteDocumentLinkList)
            End If
            If Not updateDocumentLinkList Is Nothing AndAlso updateDocumentLinkList.Length > 0 Then
                UpdateDocumentList(updateDocumentLinkList)
            End If
            If Not addDocumentLinkList Is Nothing AndAlso addDocumentLinkList.Length > 0 Then
                AddDocumentList(addDocumentLinkList)
            End If

            'call auditTrail function to add log into table
            If Me.Session.AppSettings.AuditTrail.Enabled Then
                ' One audit row is written for the whole call, not one per link, using the
                ' caller's before and after text. It is written even when all three arrays were
                ' empty. The object name comes from the enum name of ParentTypeCode, and
                ' Session.User must be a ListObj for the cast.
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(_ParentTypeCode.ToString), GetObjectKeyFieldValue, CType(Me.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", sFriendFieldName, sBefore, sAfter)
            End If

        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>Adds list of Documents to a Work Order.</summary>
        ''' <remarks>The list has to be complete when calling this method.</remarks>
        Public Sub AddDocumentList(ByVal addDocumentLinkList As ValleRo.RenleRo.DocumentLink())
            DbhDocumentLink.AddDocumentList(addDocumentLinkList, Me._session)
        End Sub

        ''' <summary>Updates a list of Documents in the database.</summary>
        Public Sub UpdateDocumentList(ByVal updateDocumentLinkList As ValleRo.RenleRo.DocumentLink())
            DbhDocumentLink.UpdateDocumentList(updateDocumentLinkList, Me._session)
        End Sub

        ''' <summary>Deletes a list of Documents from the database.</summary>
        Public Sub DeleteDocumentList(ByVal deleteDocumentLinkList As ValleRo.RenleRo.DocumentLink())
            DbhDocumentLink.DeleteDocumentList(deleteDocumentLinkList, Me._session)
        End Sub

        ''' <summary>
        ''' Deletes all documents in the database balonging to a parent.
        ''' </summary>
        Public Sub DeleteAllDocumentsForParent()
            ' Uses the parent held in the properties and passes ParentTypeCode as its integer
            ' value.
            DbhDocumentLink.DeleteAllDocumentsForParent(parentCode, CInt(ParentTypeCode), Me._session)
        End Sub

        ''' <summary>
        ''' Deletes all documents in the database belonging to the given parent.
        ''' </summary>
        Public Sub DeleteAllDocumentsForParent(ByVal parentCode1 As Integer, ByVal ParentTypeCode1 As Integer)
            ' This overload ignores the properties and works only on the given parent.
            DbhDocumentLink.DeleteAllDocumentsForParent(parentCode1, ParentTypeCode1, Me._session)
        End Sub

        ''' <summary>
        ''' Gets the file of the selected file in the database.
        ''' </summary>
        ''' <param name="dbCode">Document to get, retrieved from database.</param>
        ''' <returns>The file as a byte array.</returns>
        Public Function GetDocumentFromDatabase(ByVal dbCode As Integer) As Byte()
            Return DbhDocumentLink.GetStoredFile(dbCode, Me._session)
        End Function

        ''' <summary>
        ''' Copies document link information from the original to the new Work Order.
        ''' </summary>
        ''' <param name="toCode">New Work Order code.</param>
        ''' <remarks>The original work order code is retrived from Parent Code on this class.</remarks>
        Public Sub CopyAllDocumentLinks(ByVal toCode As Integer)
            ' The source is parentCode. The copy keeps the same parent type.
            DbhDocumentLink.CopyDocumentList(Me.parentCode, toCode, Me.ParentTypeCode, Me._session)
        End Sub

#End Region

    End Class

End Namespace
