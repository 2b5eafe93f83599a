' Binds the shared document behaviour in DocumentBase to account documents by supplying the
' stored-procedure names, parameter names and column names it asks for. The three public
' properties are typed aliases over the base OwnerId, DocumentId and Document members, so reading
' or writing either name touches the same value.
Imports TelmeTia.Support.Base

Namespace Support.AR

    Public NotInheritable Class AccountDocument
        Inherits DocumentBase

#Region "Constructors"
        Public Sub New()
        End Sub
#End Region


#Region "Properties"


#Region "Generic Document stuff"
        ''' <summary>
        ''' Each override returns a fixed string. Renaming a stored procedure or parameter in the
        ''' database needs the matching string changed here, since nothing else in this class maps
        ''' them.
        ''' </summary>
        Protected Overrides ReadOnly Property LoadDocumentQuery() As String
            Get
                Return "AR_AccountDocument_LoadAccountDocument"
            End Get
        End Property
        Protected Overrides ReadOnly Property ReadQuery() As String
            Get
                Return "AR_AccountDocument_Read"
            End Get
        End Property
        Protected Overrides ReadOnly Property InsertQuery() As String
            Get
                Return "AR_AccountDocument_Insert"
            End Get
        End Property
        Protected Overrides ReadOnly Property UpdateQuery() As String
            Get
                Return "AR_AccountDocument_Update"
            End Get
        End Property
        Protected Overrides ReadOnly Property DeleteQuery() As String
            Get
                Return "AR_AccountDocument_Delete"
            End Get
        End Property
        Protected Overrides ReadOnly Property DocumentIdParam() As String
            Get
                Return "@AccountDocumentID"
            End Get
        End Property
        Protected Overrides ReadOnly Property OwnerIdParam() As String
            Get
                Return "@AccountID"
            End Get
        End Property
        Protected Overrides ReadOnly Property DocumentParam() As String
            Get
                Return "@AccountDocument"
            End Get
        End Property
        Friend Overrides ReadOnly Property DocumentIdField() As String
            Get
                Return "AccountDocumentID"
            End Get
        End Property
        Friend Overrides ReadOnly Property OwnerIdField() As String
            Get
                Return "AccountID"
            End Get
        End Property

        ''' <summary>
        ''' Names the AccountKey column as the owner's identifier, a separate column from the
        ''' numeric AccountID used by OwnerIdField.
        ''' </summary>
        Friend Overrides ReadOnly Property OwnerIdentifierField() As String
            Get
                Return "AccountKey"
            End Get
        End Property
#End Region


        Public Property AccountId() As Integer
            Get
                Return OwnerId
            End Get
            Set(ByVal value As Integer)
                OwnerId = value
            End Set
        End Property

        Public Property AccountDocumentId() As Integer
            Get
                Return DocumentId
            End Get
            Set(ByVal value As Integer)
                DocumentId = value
            End Set
        End Property

        ''' <summary>
        ''' Byte array of the document content, passed straight to and from the base Document member
        ''' with no conversion here.
        ''' </summary>
        Public Property AccountDocumentData() As Byte()
            Get
                Return Document
            End Get
            Set(ByVal value As Byte())
                Document = value
            End Set
        End Property

#End Region


    End Class

End Namespace
