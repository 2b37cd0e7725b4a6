Imports ValleRo
Imports FensaVik

Namespace DataAware
''' <summary>This class implements list objects that hold information about signatures for an object
'''</summary>
Public Class SignatureList
    Inherits ListBase

    ''' <summary>
    ''' Together with dbCode, this identifies the object whose signatures are listed.
    ''' </summary>
    Private _SignatureParent As BxConst.QSignatureTargets
    Private _dbCode As Integer

    Public Property SignatureParent() As BxConst.QSignatureTargets
        Get
            Return _SignatureParent
        End Get
        Set(ByVal Value As BxConst.QSignatureTargets)
            _SignatureParent = Value
        End Set
    End Property

    Public Property dbCode() As Integer
        Get
            Return _dbCode
        End Get
        Set(ByVal Value As Integer)
            _dbCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Description: Returns the signatures of the object given by
    ''' SignatureParent and dbCode, using the Signature DataHandler's
    ''' SignatureList function.
    ''' </summary>
    Public Overrides Function GetObjects() As Vallero.RenleRo.Base()
        MyBase.GetObjects()

        ' Without a session there is nothing to query through, so loading fails at once.
        If _session Is Nothing Then
            Throw New NotSupportedException
        End If
        Return DbhSignature.SignatureList(_SignatureParent, _dbCode, _session)
    End Function
End Class
End Namespace
