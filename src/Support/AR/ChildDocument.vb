' Binds the shared document behaviour in DocumentBase to child documents by supplying the
' stored-procedure, parameter and column names it asks for. The three public properties are typed
' aliases over the base OwnerId, DocumentId and Document members. The owner here is the child's
' school record, so the owner id is a ChildSchoolID throughout.
Imports TelmeTia.Support.Base

Namespace Support.AR

    Public NotInheritable Class ChildDocument
        Inherits DocumentBase

#Region "Constructors"
        Public Sub New()
        End Sub
#End Region


#Region "Properties"


#Region "Generic Document stuff"
        ''' <summary>
        ''' Each name is a fixed string, so a renamed procedure or parameter in the database needs
        ''' the same change made here.
        ''' </summary>
        Protected Overrides ReadOnly Property LoadDocumentQuery() As String
            Get
                Return "AR_ChildDocument_LoadChildDocument"
            End Get
        End Property
        Protected Overrides ReadOnly Property ReadQuery() As String
            Get
                Return "AR_ChildDocument_Read"
            End Get
        End Property
        Protected Overrides ReadOnly Property InsertQuery() As String
            Get
                Return "AR_ChildDocument_Insert"
            End Get
        End Property
        Protected Overrides ReadOnly Property UpdateQuery() As String
            Get
                Return "AR_ChildDocument_Update"
            End Get
        End Property
        Protected Overrides ReadOnly Property DeleteQuery() As String
            Get
                Return "AR_ChildDocument_Delete"
            End Get
        End Property
        Protected Overrides ReadOnly Property DocumentIdParam() As String
            Get
                Return "@ChildDocumentID"
            End Get
        End Property
        Protected Overrides ReadOnly Property OwnerIdParam() As String
            Get
                Return "@ChildSchoolID"
            End Get
        End Property
        Protected Overrides ReadOnly Property DocumentParam() As String
            Get
                Return "@ChildDocument"
            End Get
        End Property
        Friend Overrides ReadOnly Property DocumentIdField() As String
            Get
                Return "ChildDocumentID"
            End Get
        End Property
        Friend Overrides ReadOnly Property OwnerIdField() As String
            Get
                Return "ChildSchoolID"
            End Get
        End Property

        ''' <summary>
        ''' The owner identifier column is ChildName, a different column from the numeric
        ''' ChildSchoolID used as the owner id.
        ''' </summary>
        Friend Overrides ReadOnly Property OwnerIdentifierField() As String
            Get
                Return "ChildName"
            End Get
        End Property
#End Region


        Public Property ChildSchoolId() As Integer
            Get
                Return OwnerId
            End Get
            Set(ByVal value As Integer)
                OwnerId = value
            End Set
        End Property

        Public Property ChildDocumentId() As Integer
            Get
                Return DocumentId
            End Get
            Set(ByVal value As Integer)
                DocumentId = value
            End Set
        End Property

        ''' <summary>
        ''' Document content passes straight to and from the base Document member with no conversion
        ''' here.
        ''' </summary>
        Public Property ChildDocumentData() As Byte()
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
