' Holds a display text with an integer ID and a primary key, and shows the text wherever the item
' is shown as a string. Items sort by that text through IComparable. The constructors store
' itemText as given, and only the ItemText setter trims it.
Namespace Support
  Public NotInheritable Class BasicItem : Implements IComparable

#Region " Fields "
    Private _itemText As String = String.Empty
    ''' <summary>
    ''' An ID of -1 and a key of 0 mark an item built with the parameterless constructor or whose
    ''' values were never supplied.
    ''' </summary>
    Private _itemID As Integer = -1
    Private _primaryKey As Integer = 0
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub
    Public Sub New(ByVal itemText As String, ByVal itemID As Integer)
      _itemText = itemText
      _itemID = itemID
    End Sub
    Public Sub New(ByVal itemText As String, ByVal itemID As Integer, ByVal primaryKey As Integer)
      _itemText = itemText
      _itemID = itemID
      _primaryKey = primaryKey
    End Sub
#End Region

#Region " Properties "
    Public Property ItemText() As String
      Get
        Return _itemText
      End Get
      Set(ByVal Value As String)
        ' Trims on assignment, so " Smith " is stored as "Smith"; a Nothing value throws a
        ' NullReferenceException here.
        _itemText = Value.Trim
      End Set
    End Property
    Public Property ItemID() As Integer
      Get
        Return _itemID
      End Get
      Set(ByVal value As Integer)
        _itemID = value
      End Set
    End Property

    Public Property PrimaryKey() As Integer
      Get
        Return _primaryKey
      End Get
      Set(ByVal value As Integer)
        _primaryKey = value
      End Set
    End Property
#End Region

#Region " Methods "
    Public Overrides Function ToString() As String
      Return _itemText
    End Function
#End Region

#Region " IComparable Implementation "
    Function CompareTo(ByVal obj As Object) As Integer _
       Implements IComparable.CompareTo

      ' Nothing also fails this test, so comparing with Nothing throws an ArgumentException.
      If Not TypeOf obj Is BasicItem Then
        Throw New ArgumentException("object is not a BasicItem")
      End If
      Dim other As BasicItem = CType(obj, BasicItem)

      ' Uses the current culture's String.CompareTo, so the order follows culture rules rather
      ' than ordinal character codes.
      Return Me.ItemText.CompareTo(other.ItemText)
    End Function
#End Region

  End Class
End Namespace
