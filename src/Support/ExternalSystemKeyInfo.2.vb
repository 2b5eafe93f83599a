Namespace Support
	''' <summary>
	''' The members of ExternalSystemKeyInfo that the wait-list form compares with CRM children: the
	''' CRM id held in the key, and the name, DOB and gender of the local person (InternalIntId).
	''' </summary>
	Partial Public NotInheritable Class ExternalSystemKeyInfo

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

	End Class
End Namespace
