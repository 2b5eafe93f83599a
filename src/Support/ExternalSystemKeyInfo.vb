Namespace Support
''' <summary>
''' One row of G_ExternalSystemKey: a school's internal integer ID paired with its external key text
''' under one map.
''' </summary>
Public NotInheritable Class ExternalSystemKeyInfo

#Region "Variables"
	Private _ExternalSystemMapID As Integer
	Private _SchoolID As Integer
	Private _InternalIntId As Integer
	Private _ExternalSystemKeyVal As String

#End Region

#Region "Properties"

	Public Property ExternalSystemMapID() As Integer
		Get
			Return Me._ExternalSystemMapID
		End Get
		Set(ByVal value As Integer)
			Me._ExternalSystemMapID = value
		End Set
	End Property

	Public Property SchoolID() As Integer
		Get
			Return Me._SchoolID
		End Get
		Set(ByVal value As Integer)
			Me._SchoolID = value
		End Set
	End Property

	Public Property InternalIntId() As Integer
		Get
			Return Me._InternalIntId
		End Get
		Set(ByVal value As Integer)
			Me._InternalIntId = value
		End Set
  End Property

  Public Property ExternalSystemKeyVal() As String
    Get
      Return Me._ExternalSystemKeyVal
    End Get
    Set(value As String)
      Me._ExternalSystemKeyVal = value
    End Set
  End Property
#End Region

#Region "Constructors"

	''' <summary>
	''' The row must have all four columns. A DBNull in any of them makes CType throw
	''' InvalidCastException, so callers need rows with non-null values.
	''' </summary>
	Friend Sub New(ByVal dr As DataRow)
    Me.ExternalSystemMapID = CType(dr("ExternalSystemMapID"), Integer)
		Me.SchoolID = CType(dr("SchoolID"), Integer)
		Me.InternalIntId = CType(dr("InternalIntId"), Integer)
		Me.ExternalSystemKeyVal = CType(dr("ExternalSystemKeyVal"), String)
  End Sub

  ''' <summary>
  ''' Values are stored as given, without checks.
  ''' </summary>
  Friend Sub New(ByVal externalSystemMap_ID As Integer, ByVal school_Id As Integer, ByVal internalInt_Id As Integer, ByVal externalSystemKey_Val As String)
    Me.ExternalSystemMapID = externalSystemMap_ID
    Me.SchoolID = school_Id
    Me.InternalIntId = internalInt_Id
    Me.ExternalSystemKeyVal = externalSystemKey_Val
  End Sub

#End Region

#Region "Mapped CRM child"
	' What the wait-list form compares with CRM children: the CRM id held in the key, and the
	' name, DOB and gender of the local person (InternalIntId).

	''' <summary>
	''' The local person, read once on first use.
	''' </summary>
	Private _mappedPerson As Person

	''' <summary>
	''' The CRM id stored as the external key value; -1 when the value is not a number.
	''' </summary>
	Public ReadOnly Property CRM_ID() As Integer
		Get
			Dim id As Integer
			If Integer.TryParse(ExternalSystemKeyVal, id) Then Return id
			Return -1
		End Get
	End Property

	Public ReadOnly Property ChildFirstName() As String
		Get
			Return MappedPerson.FirstName
		End Get
	End Property

	Public ReadOnly Property ChildLastName() As String
		Get
			Return MappedPerson.LastName
		End Get
	End Property

	''' <summary>
	''' 1900-01-01 when the person has no date of birth.
	''' </summary>
	Public ReadOnly Property ChildDOB() As Date
		Get
			Return MappedPerson.DOB
		End Get
	End Property

	Public ReadOnly Property ChildGender() As String
		Get
			Return MappedPerson.Gender
		End Get
	End Property

	''' <summary>
	''' InternalIntId is the PersonID the key was stored for (G_Person_Read). A missing person
	''' gives empty values.
	''' </summary>
	Private ReadOnly Property MappedPerson() As Person
		Get
			If _mappedPerson Is Nothing Then _mappedPerson = Person.Load(InternalIntId)
			Return _mappedPerson
		End Get
	End Property

#End Region

End Class
End Namespace
