' Holds a flat, brief view of one account row: its ids, key, hidden flag, comment, alert, payor
' and sort position. Values are simply stored and returned, with no change notices and no data
' access of its own.
Namespace Support.AR
    ''' <summary>
    ''' Represents an Account.
    ''' </summary>
    Public Class AccountBriefReadOnlyItem


        ''' <summary>
        ''' Starts AccountKey, Comment and Alert as empty strings so they read as non-null before
        ''' anything assigns them. PayorName gets no such start and stays Nothing until set, and the
        ''' numeric and Boolean fields begin at 0 and False.
        ''' </summary>
        Sub New()
            AccountKey = String.Empty
            Comment = String.Empty
            Alert = String.Empty
        End Sub

        Private _AccountId As Integer
        Public Property AccountId() As Integer
            Get
                Return _AccountId
            End Get
            Set(ByVal value As Integer)
                _AccountId = value
            End Set
        End Property

        Private _SchoolId As Integer
        Public Property SchoolId() As Integer
            Get
                Return _SchoolId
            End Get
            Set(ByVal value As Integer)
                _SchoolId = value
            End Set
        End Property

        Private _AccountKey As String
        Public Property AccountKey() As String
            Get
                Return _AccountKey
            End Get
            Set(ByVal value As String)
                _AccountKey = value
            End Set
        End Property

        Private _IsHidden As Boolean
        Public Property IsHidden() As Boolean
            Get
                Return _IsHidden
            End Get
            Set(ByVal value As Boolean)
                _IsHidden = value
            End Set
        End Property

        Private _Comment As String
        Public Property Comment() As String
            Get
                Return _Comment
            End Get
            Set(ByVal value As String)
                _Comment = value
            End Set
        End Property

        Private _Alert As String
        Public Property Alert() As String
            Get
                Return _Alert
            End Get
            Set(ByVal value As String)
                _Alert = value
            End Set
        End Property

        Private _PayorPersonID As Integer
        Public Property PayorPersonID() As Integer
            Get
                Return _PayorPersonID
            End Get
            Set(ByVal value As Integer)
                _PayorPersonID = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the three strings set in the constructor, this one can be Nothing on a fresh
        ''' item, so code that concatenates or compares it should allow for that.
        ''' </summary>
        Private _PayorName As String
        Public Property PayorName() As String
            Get
                Return _PayorName
            End Get
            Set(ByVal Value As String)
                _PayorName = Value
            End Set
        End Property

        Private _SortOrder As Integer
        ''' <summary>
        ''' Every setter in this class, this one included, stores the value as given with no range
        ''' check or change notice, so any Integer, zero or negative, is kept.
        ''' </summary>
        Public Property SortOrder() As Integer
            Get
                Return _SortOrder
            End Get
            Set(ByVal value As Integer)
                _SortOrder = value
            End Set
        End Property

    End Class

End Namespace
