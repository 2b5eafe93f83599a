' Carries an ID, a text and a checked state, with an optional sort order and an arbitrary Tag, for
' lists whose entries can be ticked. Both constructors refuse a Nothing text. After construction
' every field can be changed freely through its property.
Namespace Support
  Public NotInheritable Class CheckableItem
#Region " Fields "
    Private _itemID As Integer
    Private _itemText As String = String.Empty
    Private _isChecked As Boolean
    Private _sortOrder As Integer
    ''' <summary>
    ''' Caller-owned payload of any type, never inspected by this class.
    ''' </summary>
    Private _tag As Object
#End Region

#Region " Properties "
    Public Sub New(itemID As Integer, itemText As String, isChecked As Boolean)
      ' Only the constructors guard against Nothing; the ItemText setter below accepts it.
      If itemText Is Nothing Then Throw New ArgumentNullException("itemText")
      ' assign values
      Me._itemID = itemID
      Me._itemText = itemText
      Me._isChecked = isChecked
    End Sub

    ''' <summary>
    ''' The shorter constructor leaves SortOrder at 0 and Tag at Nothing.
    ''' </summary>
    Public Sub New(itemID As Integer, itemText As String, isChecked As Boolean, sortOrder As Integer, tag As Object)
      If itemText Is Nothing Then Throw New ArgumentNullException("itemText")
      ' assign values
      Me._itemID = itemID
      Me._itemText = itemText
      Me._isChecked = isChecked
      Me._sortOrder = sortOrder
      Me._tag = tag
    End Sub

    Public Property ItemId As Integer
      Get
        Return Me._itemID
      End Get
      Set(value As Integer)
        Me._itemID = value
      End Set
    End Property

    Public Property ItemText() As String
      Get
        Return Me._itemText
      End Get
      Set(value As String)
        ' Stores the value untrimmed and unchecked, unlike the constructors.
        Me._itemText = value
      End Set
    End Property

    Public Property IsChecked() As Boolean
      Get
        Return Me._isChecked
      End Get
      Set(value As Boolean)
        Me._isChecked = value
      End Set
    End Property

    Public Property SortOrder() As Integer
      Get
        Return Me._sortOrder
      End Get
      Set(value As Integer)
        Me._sortOrder = value
      End Set
    End Property

    Public Property Tag() As Object
      Get
        Return Me._tag
      End Get
      Set(value As Object)
        Me._tag = value
      End Set
    End Property
#End Region

  End Class
End Namespace
